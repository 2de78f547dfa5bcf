' Partial form code for entering a service line: when a service, stock-nature or seller code box
' is validated, it looks the code up in the database and fills the matching description labels
' from the row found. Each lookup opens a client-side ADODB recordset on the shared connection
' CnBanco through Abrir_RecordSet. A missing code is reported through Provider_Erro on
' frm_Principal's ErrorProvider and validation is cancelled; a found code clears that error.
' Toolbar buttons don't act directly: each sends its configured key with SendKeys, and Cancelar
' and Sair first call Set_Registro_Bloqueado. Handlers with a Try block pass any exception to
' Trata_Erros together with their own method name.
Partial Public Class frm_Outras_Notas_Servicos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Validates the service code. A numeric code is looked up among active services for the
    ''' current branch, and the description, unit and sale price are copied into the form. A
    ''' matching note is appended, the nature lookup runs, and the area or volume calculator may
    ''' open. A code with no match keeps focus in the box.
    ''' </summary>
    Private Sub txt_Servico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Servico.Validating

        Try

            ' When the box holds the same text as txt_DescCampo, the handler returns before any
            ' lookup, and the labels and error icon stay as they were.
            If txt_Servico.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' IsNumeric guards Codigo_Numerico, whose CDbl call would throw on text that isn't a
            ' number.
            If IsNumeric(txt_Servico.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviço."
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim TbMascara_Produto As New ADODB.Recordset
                Dim SQL_TbMascara_Produto As String

                With TbMascara_Produto
                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives ADO a real RecordCount. The zero test further
                    ' down relies on this, because a server-side cursor can report -1 instead.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' A service matches the branch when CD_FILIAL_MATERIAL is null (any branch),
                    ' equals Codigo_Filial, or lists it in a semicolon-separated value. For
                    ' example, with branch 02, "01;02" matches through '%;02' and "02;05" matches
                    ' through '02;%'.
                    SQL_TbMascara_Produto = "SELECT CD_MATERIAL, DS_MATERIAL AS DS_SERVICO, VL_VENDA, DS_ABREVIATURA, DS_OBS, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO " &
                                            "FROM DBO.SEL_MATERIAIS WHERE X_SERVICO = 1 " &
                                            "AND CD_MATERIAL = " & Codigo_Numerico(txt_Servico.Text) & " " &
                                            "AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR " &
                                            "CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR " &
                                            "CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR " &
                                            "CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    ' Abrir_RecordSet receives this method's name and the form name along with the
                    ' recordset and the SQL, so the query runs on the recordset configured above.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMascara_Produto, SQL_TbMascara_Produto)
                    SQL_TbMascara_Produto = ""

                    ' No matching row shows the error beside the box, and setting e.Cancel keeps
                    ' focus there until a valid code or the txt_DescCampo text is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        lbl_Servico.Text = .Fields("DS_SERVICO").Value
                        lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value
                        ' The sale price goes straight into the unit price box. From there it
                        ' passes through Formata_Campos whenever a calculator is opened below or
                        ' the price box is validated.
                        txt_VlUnitario.Text = .Fields("VL_VENDA").Value

                        ' DS_OBS is only appended when it is neither DBNull nor blank after Trim.
                        ' Each successful validation appends again, so validating the same code
                        ' twice adds the note twice. An empty txt_OBS ends up with a leading
                        ' space.
                        If Not IsDBNull(.Fields("DS_OBS").Value) Then
                            If Trim(.Fields("DS_OBS").Value) <> "" Then
                                txt_OBS.Text = txt_OBS.Text & " " & .Fields("DS_OBS").Value
                            End If
                        End If

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)

                        ' Busca_Natureza runs only after the service fields are filled and the
                        ' error is cleared, so it sees the newly chosen service.
                        Busca_Natureza()

                        ' The cubic-metre flag is tested first, so a service with both flags set
                        ' takes this branch. Either flag sets frm_Nome to this form's name and
                        ' opens frm_Calcular_Metros_Cubicos, then Formata_Campos runs after the
                        ' call returns.
                        If .Fields("X_CALCULA_METRO_CUBICO").Value = True Then
                            frm_Nome = Me.Name
                            Call Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                            Call Formata_Campos()
                        ElseIf .Fields("X_CALCULA_METRO_QUADRADO").Value = True Then
                            frm_Nome = Me.Name
                            Call Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                            Call Formata_Campos()
                        End If
                    End If
                    .Close()

                    TbMascara_Produto = Nothing
                End With

            Else

                ' Non-numeric text clears the service labels and resets the price to "0,00". The
                ' error is shown, but e.Cancel is not set, so focus can still leave the box.
                lbl_Servico.Text = ""
                lbl_Unidade.Text = ""
                txt_VlUnitario.Text = "0,00"

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Produto é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch objException As Exception
            ' GetCurrentMethod().Name yields the handler's own name, for example
            ' txt_Servico_Validating, so the error report shows which event failed.
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_CME_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_CME.GotFocus
        Call ComFocus(Me, txt_CME, "Código da Natureza.", 0)
    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CME.LostFocus
        Call SemFocus(Me, txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        ' Convert.ToInt32 turns the typed character into its code. Whatever code Numeros returns
        ' replaces the key the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the stock-nature code and shows its description in lbl_CME. The query depends on
    ''' shared login settings, and an unknown code keeps focus in the box.
    ''' </summary>
    Private Sub txt_CME_Validating(sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating

        Try

            If txt_CME.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_CME.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
                System.Windows.Forms.Application.DoEvents()

                Dim TbMascara_Produto As New ADODB.Recordset
                Dim SQL_TbMascara_Produto As String

                With TbMascara_Produto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Four queries are possible. With no user (Codigo_Usuario = 0), or with
                    ' Usa_Controle_Natureza_Estoque = 0, the code is looked up directly in
                    ' TBL_CME. Otherwise the code must also be granted, either to the user's group
                    ' when Cod_Grupo_Usuario is numeric or to the user alone. Both of these access
                    ' queries also require CD_TRANSACAO = 2.
                    If Codigo_Usuario <> 0 Then
                        If Usa_Controle_Natureza_Estoque = 0 Then
                            SQL_TbMascara_Produto = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & Codigo_Numerico(txt_CME.Text)
                        Else
                            ' A numeric group code selects the group access table. Any other
                            ' value, such as an empty string, falls back to the per-user access
                            ' table keyed by Codigo_Usuario.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                SQL_TbMascara_Produto = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " &
                                                        "FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE ON " &
                                                        "dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME " &
                                                        "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND " &
                                                        "(dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & Codigo_Numerico(txt_CME.Text) & ") AND dbo.TBL_CME.CD_TRANSACAO = 2"
                            Else
                                SQL_TbMascara_Produto = "SELECT dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II " &
                                                        "FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE ON " &
                                                        "dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME " &
                                                        "WHERE (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND " &
                                                        "(dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & Codigo_Numerico(txt_CME.Text) & ") AND dbo.TBL_CME.CD_TRANSACAO = 2"
                            End If
                        End If
                    Else
                        SQL_TbMascara_Produto = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & Codigo_Numerico(txt_CME.Text)
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMascara_Produto, SQL_TbMascara_Produto)
                    SQL_TbMascara_Produto = ""

                    ' No row means the code is absent or not granted to this user or group. Both
                    ' cases show the same message and cancel validation.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhuma Natureza com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_CME.Text = .Fields("DS_CME").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()

                    TbMascara_Produto = Nothing
                End With

            Else

                ' Non-numeric text clears the description and shows the required-field error
                ' without cancelling validation.
                lbl_CME.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The braces make SendKeys treat the name returned by Busca_Descricao_Tecla as one
            ' named key rather than a sequence of characters, so a click goes through the same
            ' keyboard path as the shortcut.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            ' The record lock call on TbNotaEmitidaCabecalho is made before the key is queued. It
            ' therefore runs before the form handles the cancel key.
            Call Set_Registro_Bloqueado(True, 0, TbNotaEmitidaCabecalho, Me)
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' As with Cancelar, Set_Registro_Bloqueado runs before the exit key is sent.
            Call Set_Registro_Bloqueado(True, 0, TbNotaEmitidaCabecalho, Me)
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.GotFocus
        Call ComFocus(Me, txt_VlUnitario, "Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnitario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' NumerosD receives the active control's current text along with the key code, so what is
        ' accepted can depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_LostFocus(ByVal sender As Object,
                                 ByVal e As System.EventArgs)

        Call SemFocus(Me, txt_VlUnitario, 1)

    End Sub

    ''' <summary>
    ''' Formats the fields first, then compares the unit price with zero.
    ''' </summary>
    Private Sub txt_VlUnitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario.Validating
        Try

            If txt_VlUnitario.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

            ' The text is converted implicitly to a number for this comparison. Text that doesn't
            ' convert raises an exception that goes to Trata_Erros. The error icon is cleared only
            ' for a value above zero, for example "12,50"; zero or less leaves any existing error
            ' in place.
            If txt_VlUnitario.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object,
                                           ByVal e As System.EventArgs)

        Call SemFocus(Me, txt_NrQuantidade, 1)

    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try

            If txt_NrQuantidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

            ' Same rule as the unit price: only a quantity above zero clears the error icon. The
            ' comparison runs after Formata_Campos has formatted the text.
            If txt_NrQuantidade.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This handler and the three that follow work on ed_VlTotal, not on a control named
    ''' txt_VlTotal. Together they provide the focus hint, key filtering, and formatting on
    ''' validation.
    ''' </summary>
    Private Sub txt_VlTotal_GotFocus(sender As Object, e As EventArgs)
        Call ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)
    End Sub

    Private Sub txt_VlTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTotal_LostFocus(ByVal sender As Object,
                                           ByVal e As System.EventArgs)

        Call SemFocus(Me, ed_VlTotal, 1)

    End Sub

    Private Sub txt_VlTotal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try

            If ed_VlTotal.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME.KeyDown
        Try
            ' The configured search key opens the nature search exactly as a click on btn_CME
            ' would, with the same sender and event arguments.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_CME_Click(sender, e)
            End If
        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Servico.KeyDown
        Try
            ' The same search key on the service box opens the product search through
            ' btn_Produto_Click.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If
        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the seller code against entities marked as sellers, adding the branch filter from
    ''' Get_Filtro_Entidade_Filial.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating

        Try

            ' An empty box is checked before the txt_DescCampo comparison. It shows the
            ' required-field error but does not cancel validation, so the user can leave the field
            ' empty.
            If txt_Vendedor.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Vendedor.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                System.Windows.Forms.Application.DoEvents()

                Dim TbMascara_Produto As New ADODB.Recordset
                Dim SQL_TbMascara_Produto As String

                With TbMascara_Produto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The filter string is appended directly after "X_VENDEDOR = 1". It must
                    ' therefore be empty or start with its own spacing and operator.
                    SQL_TbMascara_Produto = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Codigo_Numerico(txt_Vendedor.Text) & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMascara_Produto, SQL_TbMascara_Produto)
                    SQL_TbMascara_Produto = ""

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()

                    TbMascara_Produto = Nothing
                End With

            Else

                lbl_Vendedor.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the shared frm_Nome to this form's name and the search window's title before opening
    ''' frm_PesqEntidades with the "frm_Vendedor" argument.
    ''' </summary>
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs)

        Try

            frm_Nome = Me.Name

            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Vendedor_Click(sender, e)
            End If
        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the clicked detail item, then restores the row selection and the scroll position.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            ' The first visible row is saved before Localizar runs, so the grid can be scrolled
            ' back to the same place afterwards.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            ' The RowCount test avoids reading CurrentRow on an empty grid, where it is Nothing.
            If dgv_Detalhamento.RowCount > 0 Then
                ' Codigo_Pesquisado and Linha_Atual are set before Localizar is called, so the
                ' item's CD_ITEM value is in place when Localizar runs.
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Call Localizar()
                ' Reselecting the first cell of the saved row index keeps the same line
                ' highlighted after Localizar.
                dgv_Detalhamento.Rows.Item(Linha_Atual).Cells(0).Selected = True
                dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
            End If

        Catch objException As Exception
            Call Trata_Erros(objException.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Informações Adicionais do Serviço.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    ''' <summary>
    ''' Converts a numeric string to SQL literal form. CDbl parses with the current culture and
    ''' ToString writes with the invariant culture, so under a comma-decimal culture "12,5" becomes
    ''' "12.5" and "007" becomes "7". Callers check IsNumeric first because CDbl throws on other
    ''' text.
    ''' </summary>
    Private Function Codigo_Numerico(ByVal Texto As String) As String
        Return CDbl(Texto).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
