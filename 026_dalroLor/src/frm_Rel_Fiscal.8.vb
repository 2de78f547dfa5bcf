' Looks up the codes typed in the fiscal report form's filter boxes and shows each code's
' description. Each code box filters keystrokes and opens a search from a key or a button. On
' Validating, it reads the code's description from the database into the label beside it and marks
' unknown codes with the main form's error provider. The search buttons set the shared
' Variaveis.frm_Nome and then pass control to shared search forms. The productive-unit field uses
' a modal search dialog whose chosen codes come back through Variaveis.codigos_Pesquisados and
' SelecionouRegistroPesquisa, and FiltroEntidade limits it to the entity in txt_Entidade.
' PreencherNrSelosIpi copies NR_SELOS_IPI values into the current user's rows of TMP_REL_FISCAL
' when it is asked to.
Imports System.ComponentModel
Imports System.Text
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Rel_Fiscal
    Inherits System.Windows.Forms.Form

#Region " Funções Auxiliares "

    ''' <summary>
    ''' Turns the packaging type code into its description. A numeric code with no match cancels
    ''' validation, so focus stays in the box. Text that is not numeric, empty text included, only
    ''' clears the label and the error icon.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Embalagem.Validating
        ' When the text equals Variaveis.txt_DescCampo, the handler returns at once and leaves the
        ' label and error icon as they were. Any exception in the block goes to Trata_Erros, and
        ' validation is not cancelled.
        Try

            '-----------------------------------------------------------------------------------------
            If txt_Tipo_Embalagem.Text = Variaveis.txt_DescCampo Then Exit Sub
            '-----------------------------------------------------------------------------------------

            If IsNumeric(txt_Tipo_Embalagem.Text) = True Then

                ' The status text is set and DoEvents handles pending messages so the status bar
                ' repaints before the blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Embalagem."
                Application.DoEvents()

                '-------------------------------------------------------------------------------------------
                Dim Rc_CadTipoEmbalagem As New ADODB.Recordset
                Dim Sql_CadTipoEmbalagem As String
                '-------------------------------------------------------------------------------------------

                With Rc_CadTipoEmbalagem

                    ' The box text goes into the WHERE clause without quotes, so only text that
                    ' passed the IsNumeric test gets this far.
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count. With ADO's
                    ' forward-only server cursor it can be -1, which never equals 0, so a missing
                    ' code would fall into the Else branch.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    '-----------------------------------------------------------------------------------------------
                    Sql_CadTipoEmbalagem = "SELECT DS_TIPO_EMBALAGEM FROM DBO.SEL_TIPO_EMBALAGEM WHERE " +
                                           "CD_TIPO_EMBALAGEM = " + txt_Tipo_Embalagem.Text
                    '-----------------------------------------------------------------------------------------------
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, _
                                          Rc_CadTipoEmbalagem, Sql_CadTipoEmbalagem)
                    '-----------------------------------------------------------------------------------------------
                    Sql_CadTipoEmbalagem = String.Empty
                    '-----------------------------------------------------------------------------------------------

                    If .RecordCount = 0 Then
                        ' No row found: the error icon gets the message, and e.Cancel holds focus
                        ' in the box until the code is corrected or made non-numeric.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, _
                                           "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The first row's DS_TIPO_EMBALAGEM fills the label, and the empty message
                        ' clears any earlier error icon on the box.
                        lbl_Tipo_Embalagem.Text = .Fields("DS_TIPO_EMBALAGEM").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, _
                                           "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and released on both the found and not-found
                    ' branches.
                    .Close()

                    Rc_CadTipoEmbalagem = Nothing

                End With

            Else

                ' Non-numeric text is never sent to the database; clearing the label and error
                ' lets focus leave freely.
                lbl_Tipo_Embalagem.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, _
                                   "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            ' The message joins the exception text with this handler's name so the report shows
            ' which event failed.
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared frm_PesqPadrao search for packaging types. Variaveis.frm_Nome is the first
    ''' 14 characters of the form name plus a field suffix. A form named frm_Rel_Fiscal (14
    ''' characters) gives frm_Rel_Fiscal_Tipo_Embalagem, and a longer name is cut at 14 characters.
    ''' </summary>
    Private Sub btn_Tipo_Embalagem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo_Embalagem.Click
        Try

            '-----------------------------------------------------------------------------------------
            Variaveis.frm_Nome = Mid(Me.Name, 1, 14) + "_Tipo_Embalagem"
            '-----------------------------------------------------------------------------------------

            '--------------------------------------------------------------------------------------------------
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Embalagem", False, False)
            '--------------------------------------------------------------------------------------------------


        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' On entry, ComFocus gets the form, the box and this field's hint text; SemFocus is called on
    ''' exit. Each code box in this class uses this pair.
    ''' </summary>
    Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.GotFocus
        Call ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.LostFocus
        Call SemFocus(Me, txt_Marca, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key stored in Variaveis.Cd_Campo_Pesq runs the btn_Marca click code, so the
    ''' keyboard and the button open the same search.
    ''' </summary>
    Private Sub txt_Marca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by the character code Funcoes.Numeros returns for it. The
    ''' box therefore accepts only what that shared filter lets through, and the other code boxes
    ''' here use the same filter.
    ''' </summary>
    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same steps as the packaging type check, but against TBL_MATERIAIS_MARCA and only
    ''' for rows with X_ATIVO = 1. An inactive brand's code is therefore reported as not found and
    ''' validation is cancelled.
    ''' </summary>
    Private Sub txt_Marca_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        Try

            '-----------------------------------------------------------------------------------------
            If txt_Marca.Text = Variaveis.txt_DescCampo Then Exit Sub
            '-----------------------------------------------------------------------------------------

            If IsNumeric(txt_Marca.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                Application.DoEvents()

                '-------------------------------------------------------------------------------------------
                Dim Rc_CadMarca As New ADODB.Recordset
                Dim Sql_CadMarca As String
                '-------------------------------------------------------------------------------------------

                With Rc_CadMarca

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    '-----------------------------------------------------------------------------------------------
                    Sql_CadMarca = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " + _
                               txt_Marca.Text + " AND " + _
                               "(X_ATIVO = 1)"
                    '-----------------------------------------------------------------------------------------------
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, _
                                         Rc_CadMarca, Sql_CadMarca)
                    '-----------------------------------------------------------------------------------------------
                    Sql_CadMarca = String.Empty
                    '-----------------------------------------------------------------------------------------------

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, _
                                           "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling holds focus in txt_Marca until the brand code matches an
                        ' active row or is no longer numeric.
                        e.Cancel = True
                    Else
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, _
                                           "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    Rc_CadMarca = Nothing

                End With

            Else

                lbl_Marca.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, _
                                   "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_PesqPadrao for brands after setting Variaveis.frm_Nome to the 14-character
    ''' form-name prefix plus _Marca, for example frm_Rel_Fiscal_Marca.
    ''' </summary>
    Private Sub btn_Marca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Marca.Click
        Try

            '-----------------------------------------------------------------------------------------
            Variaveis.frm_Nome = Mid(Me.Name, 1, 14) + "_Marca"
            '-----------------------------------------------------------------------------------------

            '--------------------------------------------------------------------------------------------------
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)
            '--------------------------------------------------------------------------------------------------


        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens frm_Formularios on this form's own entry. The code comes from TBL_FORMULARIOS by
    ''' matching DS_NOMEFORM to Me.Name, and an empty or non-numeric result becomes 0.
    ''' </summary>
    Private Sub btn_Abrir_Programa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Abrir_Programa.Click
        Try

            '--------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Formulário - Log."
            Application.DoEvents()
            '--------------------------------------------

            '-----------------------------------------------------------------------------------------------------
            Dim CD_FORMULARIO As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, _
                                                             "", "CD_FORMULARIO", "TBL_FORMULARIOS", _
                                                             "DS_NOMEFORM = '" & Me.Name & "'", "", "")
            '-----------------------------------------------------------------------------------------------------

            If IsNumeric(CD_FORMULARIO) = False Then CD_FORMULARIO = 0

            ' The string is compared with 0 through implicit conversion. A result of "37" sets
            ' Codigo_Pesquisado to 37 and frm_Nome to CHAMOU_CADASTRO before CentraMDIFilho shows
            ' frm_Formularios. A result of "0" shows the not-found message instead.
            If CD_FORMULARIO > 0 Then
                ' Both shared values are assigned before CentraMDIFilho is called, so they are
                ' already set when frm_Formularios is shown.
                Variaveis.Codigo_Pesquisado = CD_FORMULARIO
                Variaveis.frm_Nome = "CHAMOU_CADASTRO"
                Call CentraMDIFilho(frm_Principal, frm_Formularios, 8)
            Else
                MsgBox("Programa não Encontrado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento.GotFocus
        Call ComFocus(Me, txt_NrDocumento, "Número do Documento.", 1)
    End Sub

    Private Sub txt_NrDocumento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento.LostFocus
        Call SemFocus(Me, txt_NrDocumento, 1)
    End Sub

    Private Sub txt_NrDocumento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_VendedorOrigem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VendedorOrigem.GotFocus
        Call ComFocus(Me, txt_VendedorOrigem, "Código do Vendedor do Lançamento de Origem (Faturamento).", 0)
    End Sub

    Private Sub txt_VendedorOrigem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VendedorOrigem.LostFocus
        Call SemFocus(Me, txt_VendedorOrigem, 1)
    End Sub

    Private Sub txt_VendedorOrigem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VendedorOrigem.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_VendedorOrigem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VendedorOrigem.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_VendedorOrigem_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a vendor code into its name from TBL_ENTIDADES and accepts only entities flagged
    ''' X_VENDEDOR = 1. An entity without that flag counts as not found, and validation is
    ''' cancelled. The status, cursor and error-icon steps match the other recordset lookups.
    ''' </summary>
    Private Sub txt_VendedorOrigemOrigem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VendedorOrigem.Validating
        Try

            '-----------------------------------------------------------------------------------------
            If txt_VendedorOrigem.Text = Variaveis.txt_DescCampo Then Exit Sub
            '-----------------------------------------------------------------------------------------

            If IsNumeric(txt_VendedorOrigem.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                '-------------------------------------------------------------------------------------------
                Dim Rc_CadVendedor As New ADODB.Recordset
                Dim Sql_CadVendedor As String
                '-------------------------------------------------------------------------------------------

                With Rc_CadVendedor

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    '-----------------------------------------------------------------------------------------------
                    Sql_CadVendedor = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " + txt_VendedorOrigem.Text + " AND " + _
                                      "X_VENDEDOR = 1"
                    '-----------------------------------------------------------------------------------------------
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, _
                                          Rc_CadVendedor, Sql_CadVendedor)
                    '-----------------------------------------------------------------------------------------------
                    Sql_CadVendedor = String.Empty
                    '-----------------------------------------------------------------------------------------------

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_VendedorOrigem, _
                                           "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' DS_ENTIDADE of the matched row becomes the vendor label text.
                        lbl_VendedorOrigem.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_VendedorOrigem, _
                                           "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                    Rc_CadVendedor = Nothing

                End With

            Else

                lbl_VendedorOrigem.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VendedorOrigem, _
                                   "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the frm_PesqEntidades caption to the vendor search title before opening it. It also
    ''' stores the prefix plus _Vendedor_Origem in Variaveis.frm_Nome, which gives
    ''' frm_Rel_Fiscal_Vendedor_Origem for a 14-character form name.
    ''' </summary>
    Private Sub btn_VendedorOrigem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_VendedorOrigem.Click
        Try

            '-----------------------------------------------------------------------------------------
            Variaveis.frm_Nome = Mid(Me.Name, 1, 14) + "_Vendedor_Origem"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            '----------------------------------------------------------------------------------------- 

            '-------------------------------------------------------------------------------------------------------
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
            '-------------------------------------------------------------------------------------------------------


        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills NR_SELOS_IPI in the current user's TMP_REL_FISCAL rows from the items of emitted notes
    ''' that have the same NR_DOCUMENTO, and does nothing when exibirSelosIpi is False. Only rows
    ''' already in the table for Variaveis.Codigo_Usuario change, so this has an effect only after
    ''' the table has been filled for that user.
    ''' </summary>
    Private Sub PreencherNrSelosIpi(exibirSelosIpi As Boolean)
        If exibirSelosIpi = False Then
            Exit Sub
        End If

        ' The user code is put into the statement with String.Format. Temporary rows with no
        ' matching note or item keep their NR_SELOS_IPI, because the inner joins leave them out of
        ' the update.
        RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(String.Format("UPDATE TMP
                                                                   SET NR_SELOS_IPI = NFITENS.NR_SELOS_IPI
                                                                   FROM TMP_REL_FISCAL TMP
                                                                   JOIN TBL_NOTAS_EMITIDAS NF ON TMP.NR_DOCUMENTO = NF.NR_DOCUMENTO
                                                                   JOIN TBL_NOTAS_EMITIDAS_ITENS NFITENS ON NF.CD_NOTA = NFITENS.CD_NOTA
                                                                   WHERE TMP.CD_USUARIO = {0}", Variaveis.Codigo_Usuario))
    End Sub

    ''' <summary>
    ''' Runs the modal productive-unit search. Only when a record was chosen, it copies the chosen
    ''' codes into the box before BuscarNome reads them. BuscarNome then resets
    ''' Variaveis.codigos_Pesquisados to 0, so the copy has to come first.
    ''' </summary>
    Private Sub BtnUnidadeProdutiva_Click(sender As Object, e As EventArgs) Handles BtnUnidadeProdutiva.Click
        Call ChamarFormularioPesquisaUnidadeProdutiva()

        ' The flag is checked only after the modal search has closed and returned control here.
        If Variaveis.SelecionouRegistroPesquisa = True Then

            txtUnidadeProdutiva.Text = Variaveis.codigos_Pesquisados
            ' The arguments fill campoPesquisa, campoPesquisaNome and filtroAdicional in that
            ' order, so "CD_ID" arrives as filtroAdicional.
            BuscarNome(txtUnidadeProdutiva, lblUnidadeProdutiva, "TBL_CLIENTES_INSCRICOES_PRODUTOR", Variaveis.codigos_Pesquisados, "DS_DESCRICAO", "CD_ID")
            Call Provider_Erro(frm_Principal.ErrorProvider, txtUnidadeProdutiva, "",
                               ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Builds the productive-unit query and shows it in a modal frmPesquisaPadraoPraticagem with
    ''' multi-selection on. When txt_Entidade has text, FiltroEntidade narrows the list. "12" adds
    ''' WHERE CD_ENTIDADE = 12, while "12a" adds WHERE 1 = 0, and the grid gets no rows.
    ''' </summary>
    Public Sub ChamarFormularioPesquisaUnidadeProdutiva()
        ' Unlike the other search buttons, this stores the plain form name with no field suffix.
        Variaveis.frm_Nome = Me.Name

        ' 395 is only the builder's starting capacity; the builder grows if the query is longer.
        Dim query As New StringBuilder(395)
        query.AppendLine("SELECT CD_ID,")
        query.AppendLine("	    DS_DESCRICAO")
        query.AppendLine("FROM dbo.TBL_CLIENTES_INSCRICOES_PRODUTOR")
        If txt_Entidade.Text <> "" Then
            query.AppendLine($"WHERE {FiltroEntidade()}")
        End If

        Dim parametrosPesquisa As New ParametrosPesquisa
        parametrosPesquisa.tituloFormulario = "Pesquisa de Unidade Produtiva"
        parametrosPesquisa.AdicionarColunaGrid("Código", "CD_ID", False, 50, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.tabelaPesquisa = "TBL_CLIENTES_INSCRICOES_PRODUTOR"
        parametrosPesquisa.sqlPesquisa = query.ToString()
        ' With multi-selection, several codes can come back at once; BuscarNome treats any text
        ' containing ';' as a multiple selection.
        parametrosPesquisa.habilitaMultSelecao = True

        Dim formPesquisa As frmPesquisaPadraoPraticagem = New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        ' ShowDialog blocks until the search closes, and Dispose then frees it, so each call
        ' builds a new dialog.
        formPesquisa.ShowDialog()
        formPesquisa.Dispose()
    End Sub

    ''' <summary>
    ''' Looks the typed code up again when focus leaves the box. This handler does not set e.Cancel,
    ''' so an unknown code does not hold focus here.
    ''' </summary>
    Private Sub TxtUnidadeProdutiva_Validating(sender As Object, e As CancelEventArgs) Handles txtUnidadeProdutiva.Validating
        BuscarNome(txtUnidadeProdutiva, lblUnidadeProdutiva, "TBL_CLIENTES_INSCRICOES_PRODUTOR", txtUnidadeProdutiva.Text, "DS_DESCRICAO", "CD_ID")
    End Sub

    ''' <summary>
    ''' Fills campoNome for the code in campoCodigo. Empty text clears the label and returns before
    ''' the shared code is reset. Text containing ';' shows SELEÇÃO MULTIPLA without a lookup. Any
    ''' other text goes to FuncoesPraticagem.BuscaNomePesquisaSecundaria along with the table, the
    ''' name column, filtroAdicional and the entity filter.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, ByVal nomeTabela As String, ByVal campoPesquisa As String, ByVal campoPesquisaNome As String, ByVal Optional filtroAdicional As String = "")

        If campoCodigo.Text = "" Then
            campoNome.Text = ""
            Exit Sub
        End If

        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "SELEÇÃO MULTIPLA"
        Else
            If FuncoesPraticagem.BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo, campoPesquisaNome, filtroAdicional, FiltroEntidade(), True, False) Then
                ' When that lookup returns True, the error icon cleared is always the one on
                ' txtUnidadeProdutiva, whichever box was passed in.
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtUnidadeProdutiva, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If

        ' Reached on every non-empty path, so the next reader of Variaveis.codigos_Pesquisados
        ' sees 0 instead of this selection.
        Variaveis.codigos_Pesquisados = 0
    End Sub

    ''' <summary>
    ''' Returns a SQL condition for the entity in txt_Entidade. Empty text gives an empty string,
    ''' and an integer with only surrounding spaces gives CD_ENTIDADE equal to that value. Anything
    ''' else gives 1 = 0, which matches no row.
    ''' </summary>
    Private Function FiltroEntidade() As String
        If txt_Entidade.Text = "" Then Return ""
        Dim codigoEntidade As Long
        ' The number styles allow only surrounding white space, so " 42 " parses to 42, while
        ' "-5", "4.2" or "1,000" fail. Invariant culture keeps parsing the same on any machine.
        If Long.TryParse(txt_Entidade.Text,
                         System.Globalization.NumberStyles.AllowLeadingWhite Or System.Globalization.NumberStyles.AllowTrailingWhite,
                         System.Globalization.CultureInfo.InvariantCulture, codigoEntidade) Then
            ' The condition is built from the parsed Long, so only its digits reach the SQL text.
            Return "CD_ENTIDADE = " & codigoEntidade.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        Return "1 = 0"
    End Function

    Private Sub TxtUnidadeProdutiva_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUnidadeProdutiva.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Acesso_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Acesso.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Tipo_Acesso_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Acesso_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Acesso.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Opens frm_PesqPadrao with frm_Rel_Fiscal as the key. Variaveis.frm_Nome gets the full
    ''' literal frm_Rel_Fiscal_Tipo_Acesso instead of being built from Me.Name.
    ''' </summary>
    Private Sub btn_Tipo_Acesso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo_Acesso.Click
        Try

            '-----------------------------------------------------------------------------------------
            Variaveis.frm_Nome = "frm_Rel_Fiscal_Tipo_Acesso"
            '-----------------------------------------------------------------------------------------

            '---------------------------------------------------------------------------------------------------
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Rel_Fiscal", False, False)
            '---------------------------------------------------------------------------------------------------

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Finalidade_Saida_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Finalidade_Saida.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Finalidade_Saida_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Finalidade_Saida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Finalidade_Saida.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Unlike the other buttons, the key passed to Centra_Pesquisa is Variaveis.frm_Nome itself,
    ''' and the last argument is True.
    ''' </summary>
    Private Sub btn_Tecnico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tecnico.Click
        Try

            '-----------------------------------------------------------------------------------------
            Variaveis.frm_Nome = "frm_Rel_Fiscal_Tecnico"
            '-----------------------------------------------------------------------------------------

            '----------------------------------------------------------------------------------------------------------------------
            Call Centra_Pesquisa(frm_PesqEntidades, Variaveis.frm_Nome, False, True)
            '----------------------------------------------------------------------------------------------------------------------

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tecnico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tecnico.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Tecnico_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tecnico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tecnico.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Acesso_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Acesso.GotFocus
        Call ComFocus(Me, txt_Tipo_Acesso, "Código do Tipo de Acesso.", 1)
    End Sub

    Private Sub txt_Tipo_Acesso_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Acesso.LostFocus
        Call SemFocus(Me, txt_Tipo_Acesso, 1)
    End Sub

    Private Sub txt_Finalidade_Saida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Finalidade_Saida.GotFocus
        Call ComFocus(Me, txt_Finalidade_Saida, "Código da Finalidade de Saída.", 1)
    End Sub

    Private Sub txt_Finalidade_Saida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Finalidade_Saida.LostFocus
        Call SemFocus(Me, txt_Finalidade_Saida, 1)
    End Sub

    Private Sub txt_Tecnico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tecnico.GotFocus
        Call ComFocus(Me, txt_Tecnico, "Código do Técnico.", 1)
    End Sub

    Private Sub txt_Tecnico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tecnico.LostFocus
        Call SemFocus(Me, txt_Tecnico, 1)
    End Sub

    ''' <summary>
    ''' Opens frm_PesqPadrao with frm_FinalidadeSaida as the key, after storing the literal caller
    ''' name in Variaveis.frm_Nome.
    ''' </summary>
    Private Sub btn_Finalidade_Saida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Finalidade_Saida.Click
        Try

            '-----------------------------------------------------------------------------------------
            Variaveis.frm_Nome = "frm_Rel_Fiscal_Finalidade_Saida"
            '-----------------------------------------------------------------------------------------

            '----------------------------------------------------------------------------------------------------------------
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_FinalidadeSaida", False, False)
            '----------------------------------------------------------------------------------------------------------------

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a technician code through _entidadeRepositorio.ObterEntidadeFuncionario instead of
    ''' a recordset. Empty text clears the label and returns without touching the error icon. An
    ''' unknown code shows the error but, unlike the recordset lookups, does not set e.Cancel, so
    ''' focus can still leave.
    ''' </summary>
    Private Sub txt_Tecnico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tecnico.Validating
        Try
            If String.IsNullOrEmpty(txt_Tecnico.Text) Then
                lbl_Tecnico.Text = ""
                Return
            End If
            If IsNumeric(txt_Tecnico.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Técnico."
                Application.DoEvents()
                ' CInt throws for a numeric value outside the Integer range, such as 3000000000.
                ' That exception goes to Trata_Erros, and the label keeps its earlier text.
                Dim entidade = _entidadeRepositorio.ObterEntidadeFuncionario(CInt(txt_Tecnico.Text))
                If entidade IsNot Nothing Then
                    ' The returned entity's NomeFantasia is shown as the technician's name.
                    lbl_Tecnico.Text = entidade.NomeFantasia
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "", ErrorIconAlignment.MiddleLeft)
                Else
                    lbl_Tecnico.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Text that is not numeric is not looked up; the label and the error icon are both
                ' cleared.
                lbl_Tecnico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + _
                             "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
