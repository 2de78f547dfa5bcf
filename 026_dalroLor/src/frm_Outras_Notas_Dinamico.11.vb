' Partial form code for a notes screen that checks typed codes against the database and runs batch
' actions on notes ticked in the grid. The region, seller, group and cargo boxes each look up
' their code when the user leaves the box. A match fills a label, and for region, seller and group
' a failed match raises an error icon and keeps the focus in the box. Search buttons and the
' search key set shared values in Variaveis before opening a shared search form. Rows in dgv_Nota
' ticked in X_TRANSMITIR feed three batch paths: e-mailing notes, sending notes through
' Servico.IntegracaoEDoc, and a batch status query that reloads the grid before and after
' processing.
Imports Mivorio.Empresarial

Partial Public Class frm_Outras_Notas_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed region code and shows its description in lbl_Regiao. If the code is not
    ''' found, it sets an error and cancels validation. Non-numeric text clears the label and lets
    ''' the focus leave.
    ''' </summary>
    Private Sub txt_Regiao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Regiao.Validating

        ' Testa o conteudo digitado

        Try

            ' When the box holds the value in Variaveis.txt_DescCampo, validation ends at once,
            ' leaving the label, the error icon and e.Cancel untouched.
            If txt_Regiao.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            End If

            ' Only numeric text reaches the query, where it is joined straight into the WHERE
            ' clause, so typing 12 yields "WHERE CD_REGIAO = 12".
            If IsNumeric(txt_Regiao.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Região."

                ' DoEvents lets the status bar message paint before the query blocks the UI
                ' thread.
                Application.DoEvents()

                Dim object_Recordset As New ADODB.Recordset

                Dim str_Sql As String

                With object_Recordset

                    .ActiveConnection = CnBanco
                    ' With a client-side cursor, ADO reports the real row count in RecordCount,
                    ' and the zero test below depends on that.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    str_Sql = "SELECT CD_REGIAO, DS_REGIAO " & _
                              "FROM DBO.TBL_REGIAO " & _
                              "WHERE CD_REGIAO = " & txt_Regiao.Text

                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, object_Recordset, str_Sql)

                    str_Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "Nenhuma Região com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' Cancelling keeps the focus in the box until a known code is typed or the
                        ' text is made non-numeric.
                        e.Cancel = True

                    Else

                        lbl_Regiao.Text = .Fields("DS_REGIAO").Value

                        ' An empty message is passed once the code is found, replacing any error
                        ' text left by an earlier failed lookup.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    object_Recordset = Nothing

                End With

            Else

                ' Non-numeric text, including an emptied box, clears the description and error
                ' without cancelling, so the filter can be left blank.
                lbl_Regiao.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            ' An exception is only reported through Trata_Erros. e.Cancel is not set on this path,
            ' so the focus may still leave.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Regiao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regiao.Click

        Try

            ' The "_Regiao" suffix is set before Centra_Pesquisa so the shared frm_Nome identifies
            ' this form and field while the search runs. The seller and group buttons use
            ' "_Vendedor" and "_Grupos".
            Variaveis.frm_Nome = Me.Name & "_Regiao"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Regiao", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
        ' GotFocus and LostFocus pass the same box and the same last argument, 1, to ComFocus and
        ' SemFocus.
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown

        Try

            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the same search as the
            ' button. The KeyEventArgs is passed on as plain EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                Call btn_Vendedor_Click(sender, e)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The key code is converted to Int32, and whatever Numeros returns for it replaces the typed
    ''' character.
    ''' </summary>
    Private Sub txt_Vendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress

        ' Permite apenas digitos
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Follows the same validation pattern as the region box, against TBL_ENTIDADES.
    ''' Get_Filtro_Entidade_Filial(Me) is appended right after the closing bracket, so any text it
    ''' returns must begin with its own space and connector to keep the SQL valid.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating

        ' Testa o conteudo digitado

        Try

            If txt_Vendedor.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."

                Application.DoEvents()

                Dim object_Recordset As New ADODB.Recordset

                Dim str_Sql As String

                With object_Recordset

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The seller must be flagged X_VENDEDOR = 1 and either have no branch list or
                    ' include the current branch. With branch 5, the values "5", "2;5" and "5;7"
                    ' all match, through the equality and the LIKE patterns; "15" does not.
                    str_Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE " &
                              "FROM DBO.TBL_ENTIDADES " &
                              "WHERE CD_ENTIDADE = " & txt_Vendedor.Text &
                              " AND X_VENDEDOR = 1" &
                              " AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Variaveis.Codigo_Filial & "'" &
                              " OR DS_FILIAIS_ACESSO LIKE '%;" & Variaveis.Codigo_Filial & ";%'" &
                              " OR DS_FILIAIS_ACESSO LIKE '" & Variaveis.Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Variaveis.Codigo_Filial & "')" &
                              Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, object_Recordset, str_Sql)

                    str_Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' A code that exists but fails the seller or branch filters is rejected
                        ' the same way as an unknown code.
                        e.Cancel = True

                    Else

                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    object_Recordset = Nothing

                End With

            Else

                lbl_Vendedor.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The seller search opens frm_PesqEntidades, unlike the region and group searches, which use
    ''' frm_PesqPadrao.
    ''' </summary>
    Private Sub btn_Vendedor_Click(sender As System.Object, e As System.EventArgs) Handles btn_Vendedor.Click

        Try

            Variaveis.frm_Nome = Me.Name & "_Vendedor"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Showing invoiced notes disables btn_Faturar and reveals btnEnviarEDoc. Unticking reverses
    ''' both. The warning appears each time the box becomes checked, including when code sets it.
    ''' </summary>
    Private Sub X_Exibir_NF_Faturadas_CheckStateChanged(sender As Object, e As System.EventArgs) Handles X_Exibir_NF_Faturadas.CheckStateChanged

        If X_Exibir_NF_Faturadas.Checked Then

            btn_Faturar.Enabled = False

            btnEnviarEDoc.Visible = True

            MsgBox("TRANSMISSÃO NF-e FOI DESABILITADA!" & vbNewLine &
                   "OPÇÃO PERMITE APENAS IMPRESSÃO DAS NOTAS FISCAIS SELECIONADAS.", vbExclamation, My.Application.Info.Title)

        Else

            btn_Faturar.Enabled = True

            btnEnviarEDoc.Visible = False

        End If

    End Sub

    Private Sub btn_Email_Click(sender As System.Object, e As System.EventArgs) Handles btn_Email.Click

        Enviar_Email_NFe()

    End Sub

    ''' <summary>
    ''' Adds the CD_LANCAMENTO of each qualifying grid row to the form-level listaLancamentos. It
    ''' then sets the shared print style and destination, shows the count, and opens frm_Email. With
    ''' no rows in the grid it returns before any shared value changes.
    ''' </summary>
    Private Sub Enviar_Email_NFe()

        Try

            If dgv_Nota.Rows.Count <= 0 Then

                Exit Sub

            End If

            Dim Contador As Long = 0

            ' EndEdit commits a checkbox still being edited, so the X_TRANSMITIR values read below
            ' include the user's last click.
            dgv_Nota.EndEdit()

            Ds_Nota.Tables("SEL_NOTAS_EMITIDAS").GetChanges()

            For I As Integer = 0 To dgv_Nota.RowCount - 1

                ' A row qualifies only when X_TRANSMITIR is not null, equals 1, and
                ' CD_STATUS_NFE_RETORNO is "100", the status the message below links to an
                ' authorized NF-e. A ticked row with any other status is skipped.
                If Not IsDBNull(dgv_Nota.Rows(I).Cells("X_TRANSMITIR").Value) AndAlso
                   dgv_Nota.Rows(I).Cells("X_TRANSMITIR").Value = 1 AndAlso
                   dgv_Nota.Rows(I).Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then

                    listaLancamentos.Add(dgv_Nota.Rows(I).Cells("CD_LANCAMENTO").Value)

                    Contador = Contador + 1

                End If

            Next

            ' Both shared print settings are assigned before the count check, so they change even
            ' when nothing is sent.
            Imp_Estilo = Imp_Estilo_Usuario

            Imp_Destino = 2 ' EMAIL

            ' The count is shown before the zero check, so the label reads 0 when the warning
            ' appears.
            lbl_NrDanfe_Impressas.Text = Contador

            If Contador <= 0 Then

                MsgBox("NENHUMA NF-e FOI SELECIONADA!" & vbNewLine &
                       "O ENVIO DE EMAIL É PERMITIDO APENAS PARA NF-e AUTORIZADA.",
                       vbExclamation + vbOKOnly, My.Application.Info.Title)

                Exit Sub

            End If

            ' frm_Chamou gets the "_Danfe" suffix right before frm_Email opens.
            Variaveis.frm_Chamou = Me.Name & "_Danfe"

            Call Centra_Pesquisa_Sem_Maximizar(frm_Email)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                             Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub X_Exibir_NF_Pendentes_Click(sender As System.Object, e As System.EventArgs) Handles X_Exibir_NF_Pendentes.Click
        ' Clicking one view option unticks the other. Unticking X_Exibir_NF_Faturadas also fires
        ' its CheckStateChanged, which re-enables btn_Faturar.
        X_Exibir_NF_Faturadas.Checked = False
    End Sub

    Private Sub X_Exibir_NF_Faturadas_Click(sender As System.Object, e As System.EventArgs) Handles X_Exibir_NF_Faturadas.Click
        X_Exibir_NF_Pendentes.Checked = False
    End Sub

    ''' <summary>
    ''' Follows the same pattern for the entity group code against TBL_ENTIDADES_GRUPO, filling
    ''' lbl_Grupo_Entidade.
    ''' </summary>
    Private Sub txt_Grupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating

        ' Testa o conteudo digitado

        Try

            If txt_Grupo.Text = Variaveis.txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Grupo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo Entidade."

                Application.DoEvents()

                Dim object_Recordset As New ADODB.Recordset

                Dim str_Sql As String

                With object_Recordset

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    str_Sql = "SELECT CD_GRUPO, DS_GRUPO " & _
                              "FROM DBO.TBL_ENTIDADES_GRUPO " & _
                              "WHERE CD_GRUPO = " & txt_Grupo.Text

                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, object_Recordset, str_Sql)

                    str_Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' The focus stays in txt_Grupo until a known group code or non-numeric
                        ' text is entered.
                        e.Cancel = True

                    Else

                        lbl_Grupo_Entidade.Text = .Fields("DS_GRUPO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    object_Recordset = Nothing

                End With

            Else

                lbl_Grupo_Entidade.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Grupo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Grupo.Click

        Try

            ' The "_Grupos" suffix tells this search apart from the region search, which opens the
            ' same frm_PesqPadrao.
            Variaveis.frm_Nome = Me.Name & "_Grupos"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btnEnviarEDoc_Click(sender As Object, e As EventArgs) Handles btnEnviarEDoc.Click

        ' Passing 0 as the note code selects batch mode, which sends every ticked grid row.
        EnviarEDoc(0, 0)

    End Sub

    ''' <summary>
    ''' Returns the collected problem text, an empty string when none arose, or Nothing after an
    ''' exception. codigoLancamento = 0 means batch mode over the grid. A non-zero code sends that
    ''' one note, and only when dadosIntegracao.integrarAutomaticamente is true.
    ''' </summary>
    Private Function EnviarEDoc(codigoLancamento As Integer, codigoCliente As Integer) As String

        Try

            ' In single-note mode, an empty TBL_CONFIGURACOES_EDOC_CLIENTES ends the call silently
            ' with "". Batch mode continues regardless of this count.
            If retornarValorConsulta(Of Integer)("SELECT COUNT(*) FROM TBL_CONFIGURACOES_EDOC_CLIENTES", 0, False) = 0 AndAlso codigoLancamento <> 0 Then

                Return ""

            End If

            Dim servicoIntegracao As New Servico.IntegracaoEDoc

            Dim integrado = servicoIntegracao.ValidarUrlIntegracao(Variaveis.Codigo_Filial, Variaveis.Codigo_Usuario)

            ' When the integration check on the branch and user fails, the user is told to fill in
            ' the settings, and no note is sent in either mode.
            If Not integrado Then

                MsgBox("Informe os dados de integração e o token do usuário para efetuar a integração dos documentos.",
                       MsgBoxStyle.Information, "Atenção")

                Return ""

            End If

            Dim resultado As New System.Text.StringBuilder

            If codigoLancamento = 0 Then

                ' Each row with X_TRANSMITIR equal to 1 is sent in turn. The texts returned for
                ' all rows are concatenated into one builder.
                For index As Integer = 0 To dgv_Nota.RowCount - 1

                    If Not IsDBNull(dgv_Nota.Rows(index).Cells("X_TRANSMITIR").Value) AndAlso
                        dgv_Nota.Rows(index).Cells("X_TRANSMITIR").Value = 1 Then

                        resultado.Append(EnviarDocumentosEdoc(dgv_Nota.Rows(index).Cells("CD_LANCAMENTO").Value,
                                                         dgv_Nota.Rows(index).Cells("CD_CLIENTE").Value,
                                                         dadosIntegracao))

                    End If

                Next

            ElseIf dadosIntegracao.integrarAutomaticamente Then

                ' In single mode the builder is replaced by the returned one, which is Nothing
                ' when EnviarDocumentosEdoc caught an error. The IsNot Nothing test below covers
                ' that case.
                resultado = EnviarDocumentosEdoc(codigoLancamento, codigoCliente, dadosIntegracao)

            End If

            ' Any text counts as a problem report. The success message and the grid reload happen
            ' only in batch mode with no problems, and single mode with no problems shows nothing.
            If resultado IsNot Nothing AndAlso resultado.Length > 0 Then

                MsgBox(String.Format("Ocorreram alguns problemas ao integrar as notas:{0}{1}", Environment.NewLine, resultado.ToString), MsgBoxStyle.Information, "Atenção")

            ElseIf codigoLancamento = 0 Then

                MsgBox("Documentos enviados com sucesso!", MsgBoxStyle.Information, "Sucesso")

                ' The grid reloads with an empty filter so rows reflect the X_INTEGRADO_EDOC flags
                ' just written.
                Carrega_Grid_Notas("")

            End If

            Return resultado.ToString

        Catch ex As Exception

            MsgBox("Houve um erro ao tentar cadastrar os documentos no Edoc, verifique os dados de configuração.", MsgBoxStyle.Information, "Atenção")

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Sends one note to the service. It validates the client, loads the note data, builds the
    ''' attachments, then calls PrepararArquivosEnvio once per e-mail address and appends each
    ''' result. Returns the accumulated text, or Nothing after an exception.
    ''' </summary>
    Private Function EnviarDocumentosEdoc(codigoLancamento As Integer, codigoCliente As Integer,
                                          dadosIntegracao As Servico.DocumentosEdoc.DadosIntegracaoEdoc) As System.Text.StringBuilder

        Try

            Dim servicoEdoc As New Servico.IntegracaoEDoc

            Dim clienteEdoc = servicoEdoc.ValidarClienteEdoc(codigoCliente, dadosIntegracao)

            Dim resultado As New System.Text.StringBuilder

            ' An empty clienteEdoc means client validation failed, so the fixed problem line at
            ' the else branch is added.
            If clienteEdoc <> "" Then

                Dim informacoesNota = ObterInformacoesOutrasNotas(codigoLancamento)

                GerarAnexosEnvioEdoc(codigoLancamento, informacoesNota, configuracoesEmpresa, "")

                ' Commas and semicolons both separate addresses. "ana,bia;cris" becomes
                ' "ana;bia;cris" and splits into three recipients, each getting its own
                ' PrepararArquivosEnvio call.
                Dim emails = informacoesNota.email.Replace(",", ";").Split(";")

                For Each item In emails

                    Dim usuario As New Servico.DocumentosEdoc.UsuarioEdoc
                    usuario.Email = item
                    ' Hyphens are removed from the recipient name before it is sent.
                    usuario.Nome = informacoesNota.nome.Replace("-", "")

                    resultado.Append(servicoEdoc.PrepararArquivosEnvio(dadosIntegracao, clienteEdoc, codigoLancamento, Variaveis.Codigo_Filial, codigoCliente, usuario, "", Nothing, "", ""))

                Next

                ' Problem texts are expected to mention the note number. When none does, the note
                ' is marked X_INTEGRADO_EDOC = 1, and GravarMD5 runs for that same CD_NOTA row in
                ' TBL_NOTAS_EMITIDAS.
                If Not resultado.ToString.Contains(codigoLancamento) Then

                    CnBanco.Execute(String.Format("UPDATE TBL_NOTAS_EMITIDAS SET X_INTEGRADO_EDOC = 1 WHERE CD_NOTA = {0}", codigoLancamento))

                    GravarMD5(String.Format("CD_NOTA = {0}", codigoLancamento), "TBL_NOTAS_EMITIDAS", "")

                End If

            Else

                resultado.AppendLine(String.Format("Nota {0} | Problema ao cadastrar o cliente, verifique a inscrição federal e token de acesso.", codigoLancamento))

            End If

            Return resultado

        Catch ex As Exception

            MsgBox("Houve um erro ao tentar cadastrar os documentos no Edoc, verifique os dados de configuração.", MsgBoxStyle.Information, "Atenção")

            ' Returning Nothing adds no text when the batch loop appends it, so a failed note in
            ' batch mode leaves no line in the summary.
            Return Nothing

        End Try

    End Function

    Private Sub TxtCarga_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCarga.Validating
        ' Cargo validation only fills the label through BuscarNome and never cancels the focus
        ' change.
        BuscarNome(txtCarga, lblCarga, "SEL_CARGAS", txtCarga.Text, "DS_ROTA")
    End Sub

    Private Sub TxtCarga_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCarga.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call BtnCarga_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After the search form returns, the SelecionouRegistroPesquisa flag is checked and reset
    ''' before use, so a later search does not see a stale selection. The picked code or codes are
    ''' then copied into txtCarga and looked up.
    ''' </summary>
    Private Sub BtnCarga_Click(sender As System.Object, e As System.EventArgs) Handles btnCarga.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCargas, "", False, False)
            If Variaveis.SelecionouRegistroPesquisa Then
                Variaveis.SelecionouRegistroPesquisa = False
                txtCarga.Text = Variaveis.codigos_Pesquisados
                BuscarNome(txtCarga, lblCarga, "SEL_CARGAS", Variaveis.codigos_Pesquisados, "DS_ROTA")
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCarga, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub TxtCarga_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCarga.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Text holding ";" is treated as several cargo codes, so "3;8" shows "SELEÇÃO MULTIPLA"
    ''' without a lookup. Otherwise the lookup reads campoCodigo.Text and passes SEL_CARGAS, DS_ROTA
    ''' and CD_CARGA directly.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, nomeTabela As String, campoPesquisa As String, campoPesquisaNome As String, Optional filtroAdicional As String = "")

        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "SELEÇÃO MULTIPLA"
            Exit Sub
        End If

        Dim buscou = BuscaNomePesquisaSecundaria(campoCodigo.Text, "SEL_CARGAS", campoNome, campoCodigo, "DS_ROTA", "CD_CARGA", "", True, False)

        ' The error icon on txtCarga is cleared only when BuscaNomePesquisaSecundaria reports a
        ' match.
        If buscou Then
            Provider_Erro(frm_Principal.ErrorProvider, txtCarga, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    Private Sub btnConsultaLote_Click(sender As Object, e As EventArgs) Handles btnConsultaLote.Click

        Try

            ' Loading_Fim sits in Finally, so the loading indicator closes even when the user
            ' declines, nothing is ticked, or the query throws.
            Loading_Inicia(False)

            ConsultarNotasLote()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)

        Finally

            Loading_Fim(False)

        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, it collects the ticked rows' keys and a CD_NOTA filter, then reloads the
    ''' grid with only those notes. ProcessarNotasSelecionadas runs next, then a second reload shows
    ''' their updated state before AtualizarGridNotas applies Vetor_Falha_NFe. The order matters
    ''' because the failures are applied to the freshly reloaded rows.
    ''' </summary>
    Private Sub ConsultarNotasLote()
        If MsgBox("Confirma Consulta Outras Notas?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
            Return
        End If

        Dim resultadoNotas = ObterNotasSelecionadasEFiltro()
        Dim listaChaves As List(Of String) = resultadoNotas.Item1

        If listaChaves.Count = 0 Then
            Return
        End If

        Dim filtroSql As String = resultadoNotas.Item2

        ' A blank filter stops the run even when keys were collected, since Carrega_Grid_Notas
        ' would otherwise get no note condition.
        If String.IsNullOrWhiteSpace(filtroSql) Then
            Return
        End If

        Carrega_Grid_Notas(filtroSql)

        ProcessarNotasSelecionadas(listaChaves)

        Carrega_Grid_Notas(filtroSql)

        AtualizarGridNotas(dgv_Nota, Vetor_Falha_NFe)
    End Sub

    ''' <summary>
    ''' Returns the NF-e keys of the ticked rows and an OR filter on their codes. Rows with codes 10
    ''' and 12 give "CD_NOTA = 10 OR CD_NOTA = 12". An empty grid gives an empty list and an empty
    ''' string.
    ''' </summary>
    Private Function ObterNotasSelecionadasEFiltro() As Tuple(Of List(Of String), String)
        Dim listaChaves As New List(Of String)()
        If dgv_Nota.RowCount <= 0 Then
            Return Tuple.Create(listaChaves, String.Empty)
        End If

        Dim filtroSql As String = String.Empty
        dgv_Nota.EndEdit()

        For Each row As DataGridViewRow In dgv_Nota.Rows
            Dim transmitir = row.Cells("X_TRANSMITIR").Value
            ' Nothing and DBNull are ruled out first because CBool cannot convert DBNull. Any
            ' value that converts to True counts as ticked.
            If transmitir IsNot Nothing AndAlso Not IsDBNull(transmitir) AndAlso CBool(transmitir) Then
                ' An empty key cell yields Nothing through ?.ToString(), and that Nothing is still
                ' added, keeping the list aligned with the rows in the filter.
                Dim chave = row.Cells("NR_CHAVE_NFE").Value?.ToString()
                Dim codigoLanc = row.Cells("CD_LANCAMENTO").Value

                listaChaves.Add(chave)

                If String.IsNullOrWhiteSpace(filtroSql) Then
                    filtroSql = $"CD_NOTA = {codigoLanc}"
                Else
                    filtroSql += $" OR CD_NOTA = {codigoLanc}"
                End If
            End If
        Next

        Return Tuple.Create(listaChaves, filtroSql)
    End Function

End Class
