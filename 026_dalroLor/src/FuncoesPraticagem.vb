' Binds WinForms screens to database rows through each control's Tag, which names a column, and
' runs the billing checks and note import for pilotage service orders. GravarDadosPorTag,
' GravarDadosPorTagFiltro and the LocalizarDadosPorTag overloads build a SELECT and hand it to
' LocalizarGravarDadosControlesPorTag, which opens an ADODB recordset on cnBanco. It then walks
' the control tree through TratarListaControlesPesquisaOuGravacao, which sends each value to
' TratarValorPesquisa when loading or TratarValorGravacao when saving. InicializaCamposPorTag
' clears the same tagged controls using the same prefixes. ValidarGeracaoNotaManobrasOrdemServico
' should pass before ImportarOrdemServicoManobraParaNota writes lines into
' TMP_IMPORTAR_LANCAMENTOS.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports Mivorio.Empresarial.DBO
Imports WComp.cls_dao
Imports Mivorio.Empresarial.Bibliotecas.Criptografias

Public Module FuncoesPraticagem

    Dim _criptografiaServico = New CriptografiaServico()

    ''' <summary>
    ''' Returns False and flags the box when the text is not numeric; otherwise rewrites the text in
    ''' the named "Standard" format (thousand separators, two decimals) and calls Provider_Erro with
    ''' an empty message.
    ''' </summary>
    Public Function ValidarCampoNumericoFlutuante(ByRef campoValidar As TextBox) As Boolean

        If Not IsNumeric(campoValidar.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, campoValidar, "Valor Inválido", ErrorIconAlignment.MiddleLeft)
            Return False
        End If

        campoValidar.Text = Format(campoValidar.Text, "Standard")
        Provider_Erro(frm_Principal.ErrorProvider, campoValidar, "", ErrorIconAlignment.MiddleLeft)

        Return True
    End Function

    ''' <summary>
    ''' Same check as ValidarCampoNumericoFlutuante, but rewrites the text with "General Number",
    ''' which has no thousand separators or fixed decimals.
    ''' </summary>
    Public Function ValidarCampoNumerico(ByRef campoValidar As TextBox) As Boolean

        If Not IsNumeric(campoValidar.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, campoValidar, "Valor Inválido", ErrorIconAlignment.MiddleLeft)
            Return False
        End If

        campoValidar.Text = Format(campoValidar.Text, "General Number")
        Provider_Erro(frm_Principal.ErrorProvider, campoValidar, "", ErrorIconAlignment.MiddleLeft)

        Return True
    End Function

    ''' <summary>
    ''' Looks up one column by code and shows it in campoReceberConsulta. For example, codigo "15"
    ''' with codigoEhString True builds "SELECT DS FROM T WHERE CD =  '15' ", plus " AND " and
    ''' filtroAdicional when one is given. When the code is not numeric, no query runs and only the
    ''' description is cleared.
    ''' </summary>
    Public Function BuscaNomePesquisaSecundaria(codigo As String, nomeTabela As String, ByRef campoReceberConsulta As Control, ByRef campoReceberCodigo As Control, campoPesquisa As String, campoFiltro As String, Optional filtroAdicional As String = "", Optional campoObrigatorio As Boolean = True, Optional codigoEhString As Boolean = False) As Boolean

        If IsNumeric(codigo) Then
            Dim query As String = String.Format("SELECT {0} FROM {1} WHERE {2} = ", campoPesquisa, nomeTabela, campoFiltro)

            query += If(codigoEhString, String.Format(" '{0}' ", codigo), String.Format(" {0} ", codigo))

            If filtroAdicional <> "" Then
                query += " AND " & filtroAdicional
            End If

            campoReceberConsulta.Enabled = True

            ' The code is echoed into campoReceberCodigo before the result is checked, so the
            ' empty-result branch below has to clear both controls again.
            campoReceberConsulta.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(query)
            campoReceberCodigo.Text = codigo

            If campoReceberConsulta.Text = "" Then
                ' When campoObrigatorio is False, the message passed is empty, so an optional
                ' field with no match shows no error text but still returns False.
                Provider_Erro(frm_Principal.ErrorProvider, campoReceberCodigo, If(campoObrigatorio, "Nenhum Registro Localizado!", ""), ErrorIconAlignment.MiddleLeft)
                campoReceberCodigo.Text = ""
                campoReceberConsulta.Text = ""
                Return False
            End If

            Provider_Erro(frm_Principal.ErrorProvider, campoReceberCodigo, "", ErrorIconAlignment.MiddleLeft)

            Return True
        End If

        campoReceberConsulta.Text = ""
        Provider_Erro(frm_Principal.ErrorProvider, campoReceberCodigo, If(campoObrigatorio, "Campo obrigatório!", ""), ErrorIconAlignment.MiddleLeft)

        Return False
    End Function

    ''' <summary>
    ''' Format_Data decides validity and may rewrite the text. On failure the text is selected so
    ''' the user can retype it, and the error text is shown only for required fields.
    ''' </summary>
    Public Function ValidarDataTextBox(ByRef textBox As TextBox, Optional campoObrigatorio As Boolean = False) As Boolean
        If Not (Format_Data(textBox, textBox.Text)) Then
            textBox.SelectAll()
            Provider_Erro(frm_Principal.ErrorProvider, textBox, If(campoObrigatorio, "Campo obrigatório!", ""), ErrorIconAlignment.MiddleLeft)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Unlike ValidarDataTextBox, this sets no error message on failure; it only selects the text.
    ''' </summary>
    Public Function ValidarHoraTextBox(ByRef textBox As TextBox) As Boolean
        If Not (Format_Hora(textBox, textBox.Text)) Then
            textBox.SelectAll()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' A non-numeric or empty code becomes 0, giving "WHERE CD = 0". That matches no row, so the
    ''' save path inserts a new record, and the "= 0" in the SQL later tells
    ''' LocalizarGravarDadosControlesPorTag to reload it.
    ''' </summary>
    Public Function GravarDadosPorTag(ByRef controles As Control.ControlCollection, nometabelaDados As String, nomeCampoCodigo As String, codigoPesquisa As String) As Boolean
        Dim sqlPesquisa As String = String.Format("SELECT * FROM {0} WHERE {1} = {2} ", nometabelaDados, nomeCampoCodigo, If(IsNumeric(codigoPesquisa), codigoPesquisa, 0))

        Return LocalizarGravarDadosControlesPorTag(True, controles, nometabelaDados, nomeCampoCodigo, sqlPesquisa)
    End Function

    ''' <summary>
    ''' The filter is inserted as raw SQL after WHERE. With nomeCampoCodigo left empty, no tagged
    ''' control is excluded as the key when values are written.
    ''' </summary>
    Public Function GravarDadosPorTagFiltro(ByRef controles As Control.ControlCollection, nometabelaDados As String, filtro As String, Optional nomeCampoCodigo As String = "") As Boolean
        Dim sqlPesquisa As String = String.Format("SELECT * FROM {0} WHERE {1} ", nometabelaDados, filtro)

        Return LocalizarGravarDadosControlesPorTag(True, controles, nometabelaDados, nomeCampoCodigo, sqlPesquisa)
    End Function

    ''' <summary>
    ''' Same SQL shape as GravarDadosPorTag, run read-only. A non-numeric code searches for 0 and
    ''' normally ends in the "Nenhum Registro Localizado" path.
    ''' </summary>
    Public Function LocalizarDadosPorTag(ByRef controles As Control.ControlCollection, nometabelaDados As String, nomeCampoCodigo As String, codigoPesquisa As String) As Boolean
        Dim sqlPesquisa As String = String.Format("SELECT * FROM {0} WHERE {1} = {2} ", nometabelaDados, nomeCampoCodigo, If(IsNumeric(codigoPesquisa), codigoPesquisa, 0))

        Return LocalizarGravarDadosControlesPorTag(False, controles, nometabelaDados, nomeCampoCodigo, sqlPesquisa)
    End Function

    ''' <summary>
    ''' Runs caller-supplied SQL as is. The code column name stays empty because it only matters
    ''' when saving.
    ''' </summary>
    Public Function LocalizarDadosPorTag(ByRef controles As Control.ControlCollection, nometabelaDados As String, sqlPesquisa As String) As Boolean
        Return LocalizarGravarDadosControlesPorTag(False, controles, nometabelaDados, , sqlPesquisa)
    End Function

    ''' <summary>
    ''' Joins TBL_USUARIOS twice to get the creating user and the last updating user of the row
    ''' matched by filtro. Each status label whose Tag equals one of the aliases
    ''' (DS_USUARIO_CADASTRO, DS_USUARIO_ATUALIZACAO, DT_CADASTRO, DT_ATUALIZACAO) gets that value
    ''' from the first row.
    ''' </summary>
    Public Function LocalizarDadosSobreCadastro(nomeTabela As String, ByRef controles As StatusStrip, filtro As String) As Boolean
        Dim sqlPesquisa As String = String.Format("SELECT USUARIO.DS_USUARIO as DS_USUARIO_CADASTRO, USUARIOAt.DS_USUARIO as DS_USUARIO_ATUALIZACAO,cast({0}.DT_CADASTRO as datetime) as DT_CADASTRO,cast({1}.DT_ATUALIZACAO as datetime) as DT_ATUALIZACAO
                                      FROM {2}
                                      INNER JOIN TBL_USUARIOS as USUARIO on USUARIO.CD_CODUSUARIO = {3}.CD_USUARIO
                                      INNER JOIN TBL_USUARIOS as USUARIOAt on USUARIOAt.CD_CODUSUARIO = {4}.CD_USUARIOAT
                                      WHERE {5}", nomeTabela, nomeTabela, nomeTabela, nomeTabela, nomeTabela, filtro)
        Dim tabelaDados As New ADODB.Recordset
        tabelaDados.CursorLocation = 3
        Call tabelaDados.Open(sqlPesquisa.ToString, cnBanco, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        For Each statusLabel As ToolStripStatusLabel In controles.Items.OfType(Of ToolStripStatusLabel)
            If Not statusLabel.Tag = Nothing And Not statusLabel.Tag = "" Then
                statusLabel.Text = tabelaDados.Fields(statusLabel.Tag).Value
            End If
        Next
    End Function

    ''' <summary>
    ''' Shared engine for loading and saving. When gravacao is True, the recordset is opened with a
    ''' pessimistic lock so the row can be edited and Updated; otherwise it is read-only. Returns
    ''' False when nothing is found in read mode or when any exception occurs, and True otherwise.
    ''' </summary>
    Private Function LocalizarGravarDadosControlesPorTag(gravacao As Boolean, ByRef controles As ICollection, nometabelaDados As String, Optional nomeCampoCodigo As String = "", Optional sqlPesquisa As String = "", Optional ocultarMensagemErro As Boolean = False) As Boolean
        Try
            Dim tabelaDados As New ADODB.Recordset
            Dim camposTabela As New ArrayList
            Dim codigoLocalizadoPesquisa As String
            frm_Principal.st_Status.Text = String.Format("Aguarde... {0}.", If(gravacao, "Iniciando Gravação", "Pesquisando Dados"))
            ' DoEvents lets the status bar repaint with the "Aguarde..." text before the blocking
            ' query starts.
            Application.DoEvents()
            Call Loading_Inicia(False)
            With tabelaDados
                .CursorLocation = 3
                .Open(sqlPesquisa.ToString, cnBanco, ADODB.CursorTypeEnum.adOpenDynamic,
                            If(gravacao, ADODB.LockTypeEnum.adLockPessimistic, ADODB.LockTypeEnum.adLockReadOnly))
                ' An empty result means a new record in save mode: a row is added and stamped with
                ' the current user and the server date/time. In read mode the loading indicator is
                ' closed and False is returned.
                If .RecordCount = 0 Then
                    If gravacao Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                    Else
                        ' The "not found" message is not shown while frmArmamento is open or when
                        ' ocultarMensagemErro is set, but False is still returned.
                        If Not frmArmamento.Visible Then
                            If Not ocultarMensagemErro Then
                                MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)
                            End If
                        End If
                        Call Loading_Fim(False)
                        Return False
                    End If
                End If

                ' The column names are collected first so that
                ' TratarListaControlesPesquisaOuGravacao skips any control whose Tag is not a
                ' column of this query.
                For Each fieldTabela As ADODB.Field In .Fields
                    camposTabela.Add(fieldTabela.Name)
                Next

                TratarListaControlesPesquisaOuGravacao(controles, tabelaDados, camposTabela, gravacao, nomeCampoCodigo)

                ' The update stamp is written on every save, for new and existing rows alike, just
                ' before Update commits the row.
                If gravacao Then
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                    .Update()

                    ' Only the zero-code search from GravarDadosPorTag matches this test. For
                    ' example, "WHERE CD_X = 0 " contains "CD_X = 0", so the new row's code is
                    ' read back and the form is reloaded through LocalizarDadosPorTag with that
                    ' code.
                    If sqlPesquisa.Contains(String.Format("{0} = 0", nomeCampoCodigo)) Then
                        codigoLocalizadoPesquisa = tabelaDados.Fields(nomeCampoCodigo).Value
                        LocalizarDadosPorTag(controles, nometabelaDados, nomeCampoCodigo, codigoLocalizadoPesquisa)
                    End If
                End If

                .Close()
                tabelaDados = Nothing
                Call Loading_Fim(False)
            End With

            Return True

        Catch ex As Exception
            ' The error report includes the method name and the table, and the loading indicator
            ' is closed so the UI is not left in the waiting state.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, nometabelaDados)
            Call Loading_Fim(False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Walks the controls recursively. A control is bound only when its Tag is non-empty and names
    ''' a column. When saving, the control tagged with the key column is skipped so the key is never
    ''' overwritten. When loading, DBNull values are skipped, so the control keeps its current text.
    ''' </summary>
    Public Function TratarListaControlesPesquisaOuGravacao(ByRef controles As ICollection, ByRef tabelaDados As ADODB.Recordset, camposTabela As ArrayList, gravacao As Boolean, nomeCampoCodigo As String)

        ' Para cada item na coleção.
        For Each campoTela As Control In controles
            If Not campoTela.Tag = Nothing And Not campoTela.Tag = "" AndAlso camposTabela.Contains(campoTela.Tag) Then
                If gravacao And Not campoTela.Tag = nomeCampoCodigo Then
                    TratarValorGravacao(campoTela, tabelaDados.Fields(campoTela.Tag), TypeOf campoTela Is ComboBox)
                ElseIf Not gravacao And Not campoTela.Tag = "" And Not IsDBNull(tabelaDados.Fields(campoTela.Tag).Value) Then
                    TratarValorPesquisa(campoTela, tabelaDados.Fields(campoTela.Tag), TypeOf campoTela Is ComboBox)
                End If
            End If

            ' Verificar se o controle atual é um Panel
            If TypeOf campoTela Is System.Windows.Forms.Panel OrElse TypeOf campoTela Is System.Windows.Forms.GroupBox OrElse TypeOf campoTela Is System.Windows.Forms.FlowLayoutPanel Then
                ' Passar para o próximo Panel.
                TratarListaControlesPesquisaOuGravacao(campoTela.Controls, tabelaDados, camposTabela, gravacao, nomeCampoCodigo)
            End If
        Next
        ' Fim Para Cada.
    End Function

    ''' <summary>
    ''' Picks the display format from the first two characters of the Tag. The Tag must have at
    ''' least two characters, or Substring throws, and LocalizarGravarDadosControlesPorTag reports
    ''' that through its Catch. ComboBoxes are checked first, then the VL/PR, DT, HR and IM
    ''' prefixes, and only then the control named DS_SENHA.
    ''' </summary>
    Public Sub TratarValorPesquisa(ByRef campoDestino As Control, ByRef campoOrigem As ADODB.Field, campoCombobox As Boolean)
        If campoCombobox Then
            Dim campo As ComboBox = campoDestino
            ' The column stores a list position, matching TratarValorGravacao, which saves
            ' SelectedIndex. Reordering the combo items changes what stored values mean.
            campo.SelectedIndex = Convert.ToInt32(campoOrigem.Value)
            campoDestino = campo
            Exit Sub
        ElseIf campoDestino.Tag.ToString.Substring(0, 2) = "VL" Or campoDestino.Tag.ToString.Substring(0, 2) = "PR" Then
            campoDestino.Text = Format(campoOrigem.Value, "Standard")
            Exit Sub
        ElseIf campoDestino.Tag.ToString.Substring(0, 2) = "DT" Then
            ' Because DBNull is filtered by the caller, the empty branch only applies to values
            ' whose text is empty; anything else is parsed with CDate and shown as day/month/year.
            campoDestino.Text = If(campoOrigem.Value.ToString = "", campoOrigem.Value, Format(CDate(campoOrigem.Value), "dd/MM/yyyy"))
            Exit Sub
        ElseIf campoDestino.Tag.ToString.Substring(0, 2) = "HR" Then
            campoDestino.Text = If(campoOrigem.Value.ToString = "", campoOrigem.Value, Format(CDate(campoOrigem.Value), "HH:mm:ss"))
            Exit Sub
        ElseIf campoDestino.Tag.ToString.Substring(0, 2) = "IM" Then
            Dim campoPb As PictureBox = campoDestino
            campoPb.Image = CarregarImagem(campoOrigem)
            Exit Sub
        ElseIf campoDestino.Name = "DS_SENHA" Then
            Dim servicoCriptografia As New CriptografiaServico

            campoDestino.Text = servicoCriptografia.Decifra(campoOrigem.Value)
            Exit Sub
        End If

        campoDestino.Text = campoOrigem.Value
    End Sub

    ''' <summary>
    ''' Reads the column as raw image bytes. A value of any other type fails the cast and throws.
    ''' </summary>
    Public Function CarregarImagem(campoOrigem As ADODB.Field) As Image
        ' Assume que no campo do banco está armazenado os dados em byte.
        Dim treatImage As Byte() = CType(campoOrigem.Value, Byte())
        ' The MemoryStream is not disposed here because Image.FromStream needs the stream to stay
        ' open for the life of the image.
        Dim stream As MemoryStream = New MemoryStream(treatImage)
        Dim treatedImage As Image = Image.FromStream(stream)
        Return treatedImage
    End Function

    ''' <summary>
    ''' The order of checks matters: combo, numeric types, integer, password, time, date, then text.
    ''' Each numeric, integer, time and date branch acts only when the text is non-empty; otherwise
    ''' it falls through. For example, an empty box bound to a decimal column skips every typed
    ''' branch and reaches the final DBNull assignment.
    ''' </summary>
    Public Sub TratarValorGravacao(ByRef campoOrigem As Control, ByRef campoDestino As ADODB.Field, campoCombobox As Boolean)
        If campoCombobox Then
            campoDestino.Value = CType(campoOrigem, ComboBox).SelectedIndex
            Exit Sub
        ElseIf campoDestino.Type = 14 OrElse campoDestino.Type = 5 OrElse campoDestino.Type = 131 Then ' decimal
            If campoOrigem.Text <> "" Then
                campoDestino.Value = If(campoOrigem.Text = "", "0.00", FormatDecimalValue(campoOrigem.Text))

                Exit Sub
            End If
        End If

        If campoDestino.Type = ADODB.DataTypeEnum.adInteger Then ' integer
            If campoOrigem.Text <> "" Then
                campoDestino.Value = ToInteger(campoOrigem.Text)

                Exit Sub
            End If
        End If

        Dim dateValue As DateTime

        If (campoDestino.Name = "DS_SENHA") Then
            Dim servicoCriptografia As New CriptografiaServico

            campoDestino.Value = servicoCriptografia.Cifra(campoOrigem.Text)

            Exit Sub
        End If

        ' A column counts as a time when it has ADO type 135 or when the text parses as HH:mm:ss,
        ' but it is stored as a time only if the column name starts with "HR_". Otherwise the
        ' value goes on to the date test.
        If campoDestino.Type = 135 OrElse DateTime.TryParseExact(campoOrigem.Text, "HH:mm:ss", Nothing, System.Globalization.DateTimeStyles.None, dateValue) Then
            If campoDestino.Name.Substring(0, 3) = "HR_" Then ' hora
                If campoOrigem.Text <> "" Then
                    campoDestino.Value = Format(CDate(campoOrigem.Text), "HH:mm:ss")

                    Exit Sub
                End If
            End If
        End If

        ' A date column, or text that parses as dd/MM/yyyy, is stored as a "yyyy/MM/dd" string
        ' built from CDate, so the parse depends on the current culture.
        If campoDestino.Type = 7 OrElse campoDestino.Type = 133 OrElse campoDestino.Type = 134 OrElse campoDestino.Type = 135 OrElse campoDestino.Type = 134 OrElse DateTime.TryParseExact(campoOrigem.Text, "dd/MM/yyyy", Nothing, System.Globalization.DateTimeStyles.None, dateValue) Then ' data
            If campoOrigem.Text <> "" Then
                campoDestino.Value = Format(CDate(campoOrigem.Text), "yyyy/MM/dd")

                Exit Sub
            End If
        End If

        If campoOrigem.Text = "" Then
            campoDestino.Value = System.DBNull.Value
        Else
            ' Text that parses as an absolute URI, and boxes whose name contains "txt_Serie", are
            ' only trimmed. All other text is also passed through
            ' RemoveAcentosECaracteresEspeciais before storage.
            If IsURL(campoOrigem.Text) Then
                campoDestino.Value = Trim(campoOrigem.Text)
            Else
                If campoOrigem.Name.Contains("txt_Serie") Then
                    campoDestino.Value = Trim(campoOrigem.Text)
                Else
                    campoDestino.Value = jalneMex.Funcoes.RemoveAcentosECaracteresEspeciais(Trim(campoOrigem.Text))
                End If
            End If
        End If
    End Sub

    Private Function IsURL(url As String) As Boolean
        Dim uriResult As Uri
        Return Uri.TryCreate(url, UriKind.Absolute, uriResult)
    End Function

    ''' <summary>
    ''' Resets tagged controls using the same prefixes the load path uses. Only tags longer than two
    ''' characters are touched: VL/PR get "0,00", DT gets the server date (unless the control name
    ''' starts with "lbl"), HR gets the server time, and everything else is blanked. Panels and
    ''' GroupBoxes are entered recursively, and StatusStrip items are reset through a second pass.
    ''' </summary>
    Public Function InicializaCamposPorTag(ByRef controles As ICollection)
        Dim controle

        ' Percorrer todos os controles na coleção Controls.
        For Each controle In controles
            If Not controle.Tag = Nothing AndAlso Not controle.Tag = "" AndAlso controle.Tag.ToString.Length > 2 Then

                If controle.Tag.ToString.Substring(0, 2) = "VL" Or controle.Tag.ToString.Substring(0, 2) = "PR" Then
                    controle.Text = "0,00"
                ElseIf controle.Tag.ToString.Substring(0, 2) = "DT" And controle.Name.ToString.Substring(0, 3) <> "lbl" Then
                    controle.Text = Busca_DataHora_Servidor(DataHora.Datas)
                ElseIf controle.Tag.ToString.Substring(0, 2) = "HR" Then
                    controle.Text = Busca_DataHora_Servidor(DataHora.Horas)
                Else
                    controle.Text = ""
                End If

            End If

            If TypeOf controle Is Panel Or TypeOf controle Is GroupBox Then
                InicializaCamposPorTag(controle.Controls)
            End If
        Next

        ' Percorrer as barras de status da coleção.
        For Each barraStatus As StatusStrip In controles.OfType(Of StatusStrip)()
            ' StatusStrip labels are not in Controls, so their Items collection is passed back
            ' into this method; each item is handled late-bound like a control.
            InicializaCamposPorTag(barraStatus.Items)
        Next
    End Function

    ''' <summary>
    ''' Recurses through containers and sets Enabled only on TextBoxes, Buttons and ComboBoxes. With
    ''' the default ativo False this disables them; passing True enables them again.
    ''' </summary>
    Public Function DesabilitarControles(ByRef controles As Control.ControlCollection, Optional ativo As Boolean = False)

        For Each campoTela As Control In controles
            ' Verificar se o controle atual é um Panel
            If TypeOf campoTela Is System.Windows.Forms.Panel Or TypeOf campoTela Is System.Windows.Forms.FlowLayoutPanel Or TypeOf campoTela Is System.Windows.Forms.GroupBox Then
                ' Passar para o próximo Panel.
                DesabilitarControles(campoTela.Controls, ativo)
            ElseIf TypeOf campoTela Is System.Windows.Forms.TextBox Or TypeOf campoTela Is System.Windows.Forms.Button Or TypeOf campoTela Is System.Windows.Forms.ComboBox Then
                campoTela.Enabled = ativo
            End If
        Next
    End Function

    ''' <summary>
    ''' ShowDialog blocks until the form closes, and the form is then disposed, so the same instance
    ''' cannot be shown again.
    ''' </summary>
    Public Function ChamarFormularioMaximizado(formulario As Form)
        formulario.WindowState = FormWindowState.Maximized
        formulario.ShowInTaskbar = False
        formulario.ShowDialog()
        formulario.Dispose()
    End Function

    ''' <summary>
    ''' Returns True at once unless the company's NR_TIPO_EMPRESA is "12". Otherwise it runs the
    ''' checks in order: navy ship, user permission, pilots present, and per-item billing
    ''' percentage. The first check that fails shows a message and returns False.
    ''' </summary>
    Public Function ValidarGeracaoNotaManobrasOrdemServico(codigoOrdem As String) As Boolean
        If retornarValorConsulta(Of String)($"SELECT NR_TIPO_EMPRESA FROM TBL_EMPRESAS WHERE CD_EMPRESA =  {Codigo_Empresa}", "0") <> "12" Then
            Return True
        End If

        Dim numeroOrdem As Long
        If Not Long.TryParse(codigoOrdem, numeroOrdem) Then
            Return False
        End If
        ' The order code is parsed and rewritten as plain invariant digits before it is placed in
        ' the SQL, so for example " 0042" becomes "42" and text like "12a" returns False.
        codigoOrdem = numeroOrdem.ToString(System.Globalization.CultureInfo.InvariantCulture)

        'valida se o navio é da marinha, e se o mesmo esta vinculado a uma manobra, e impede o faturamento caso esteja
        If retornarValorConsulta(Of String)($"SELECT count(CD_ORDEM) 
                        FROM TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS
                        JOIN TBL_PRATICAGEM_NAVIO on TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_NAVIO = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_PRATICAGEM_NAVIO
                        WHERE X_MARINHA = 1 and CD_ORDEM = {codigoOrdem}", "0") <> "0" Then
            MsgBox($"Navio da marinha vinculado a uma manobra.{vbNewLine}Impossivel Faturar!", vbExclamation + vbOKOnly, "Mivorio Empresarial")
            Return False
        End If

        If retornarValorConsulta(Of Boolean)($"SELECT X_PERMITIR_GERAR_NOTA FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Codigo_Usuario}") = False Then
            MsgBox($"Usuario não tem permissão para gerar nota.{vbNewLine}Impossivel Faturar!", vbExclamation + vbOKOnly, "Mivorio Empresarial")
            Return False
        End If

        ' The count goes through ToString and ToInteger before it is compared. Having no pilots
        ' blocks billing only for users whose X_PERMITIR_GERAR_NOTA_SEM_PRATICO is False.
        If ToInteger(retornarValorConsulta(Of Integer)($"SELECT COUNT(CD_PRATICAGEM_PRATICO)
                        FROM TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO
                        WHERE CD_ORDEM = {codigoOrdem}", 0).ToString()) <= 0 _
                        AndAlso retornarValorConsulta(Of Boolean)($"SELECT X_PERMITIR_GERAR_NOTA_SEM_PRATICO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Codigo_Usuario}") = False Then

            MsgBox($"Não existem práticos informados.{vbNewLine}Usuario não tem permissão para gerar nota sem prático!", vbExclamation + vbOKOnly, "Mivorio Empresarial")
            Return False
        End If

        ' The query returns an item code for any item whose billing pilots (X_FATURAMENTO = 0) add
        ' up to less than 100%. A result other than "0" sends the user to a confirmation dialog,
        ' and that answer becomes the result.
        If retornarValorConsulta(Of String)($"SELECT CD_ITEM_ORDEM, sum(PR_PARTICIPACAO)
                        FROM TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO MANOBRAS_PRATICO
                        join TBL_PRATICAGEM_PRATICO PRATICO on MANOBRAS_PRATICO.CD_PRATICAGEM_PRATICO = PRATICO.CD_PRATICAGEM_PRATICO
                        where MANOBRAS_PRATICO.CD_ORDEM = {codigoOrdem} and 
                              PRATICO.X_FATURAMENTO = 0
                        group by MANOBRAS_PRATICO.CD_ITEM_ORDEM
                        having sum(PR_PARTICIPACAO) < 100", "0") <> "0" Then

            Return GerarMensagemValidacaoPraticosOrdemServico(codigoOrdem)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Inserts one note line into TMP_IMPORTAR_LANCAMENTOS per manoeuvre of the order. Each INSERT
    ''' runs on its own, so lines written before an exception stay in place, and the method returns
    ''' False. A seller code that does not parse becomes SQL null.
    ''' </summary>
    Public Function ImportarOrdemServicoManobraParaNota(codigoOrdem As String, codigoVendedor As String)
        Dim tabela As New ADODB.Recordset
        Dim query As String
        Dim numeroOrdem As Long
        If Not Long.TryParse(codigoOrdem, numeroOrdem) Then
            Return False
        End If
        codigoOrdem = numeroOrdem.ToString(System.Globalization.CultureInfo.InvariantCulture)

        Dim numeroVendedor As Long
        codigoVendedor = If(Long.TryParse(codigoVendedor, numeroVendedor), numeroVendedor.ToString(System.Globalization.CultureInfo.InvariantCulture), "")
        Dim codigoItem As String = retornarValorConsulta(Of String)($"Select max(CD_ITEM) From SEL_ORDEM_SERVICO_SERVICOS  where CD_ORDEM = {codigoOrdem}", "0")

        query = $"SELECT TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.*, DS_MATERIAL,DS_ABREVIATURA , DS_PRATICAGEM_NAVIO, VL_GRT , DS_PRATICAGEM_BANDEIRA,
                        (  
                            Select count(TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO.CD_PRATICAGEM_PRATICO)
	                        from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO
		                    inner join TBL_PRATICAGEM_PRATICO on TBL_PRATICAGEM_PRATICO.CD_PRATICAGEM_PRATICO = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO.CD_PRATICAGEM_PRATICO 	                               
		                    where TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_ORDEM = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO.CD_ORDEM and
		                          TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_ITEM = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO.CD_ITEM_ORDEM
                        ) as QTD_PRATICOS
                        FROM TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS
                        JOIN TBL_MATERIAIS On TBL_MATERIAIS.CD_MATERIAL = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_MATERIAL
                        JOIN TBL_MATERIAIS_UNIDADE On TBL_MATERIAIS_UNIDADE.CD_UNIDADE = TBL_MATERIAIS.CD_UNIDADE
                        JOIN TBL_PRATICAGEM_NAVIO on TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_NAVIO = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_PRATICAGEM_NAVIO
                        JOIN TBL_PRATICAGEM_BANDEIRA ON TBL_PRATICAGEM_BANDEIRA.CD_PRATICAGEM_BANDEIRA = TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_BANDEIRA
                        WHERE TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_ORDEM = {codigoOrdem}"

        Try
            With tabela
                .ActiveConnection = cnBanco
                .CursorLocation = 3
                .Open(query, , 2, 2)
                While Not .EOF
                    Dim participacao As Double = ToDouble(retornarValorConsulta(Of String)($"Select sum(PR_PARTICIPACAO) 
                                                            From TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO  
                                                            JOIN TBL_PRATICAGEM_PRATICO on TBL_PRATICAGEM_PRATICO.CD_PRATICAGEM_PRATICO = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO.CD_PRATICAGEM_PRATICO  
                                                            where X_FATURAMENTO = 0 and CD_ITEM_ORDEM = {.Fields("CD_ITEM").Value} and CD_ORDEM = {codigoOrdem}", "").Replace(".", ","))
                    ' Builds the DS_OBS text: start date and time (or placeholders when missing),
                    ' ship, GRT, flag, and the number of pilots who took part.
                    Dim dsIntensPraticagem As String = $"{If(StringValue(.Fields("DT_INICIO"), "") = "", "Data Inicio não Informada", Format(CDate(StringValue(.Fields("DT_INICIO"), "")), "dd/MM/yyyy"))} - {If(StringValue(.Fields("HR_INICIO"), "") = "", "Hora Inicio Não Informada", StringValue(.Fields("HR_INICIO"), ""))}{vbNewLine}NAVIO: {StringValue(.Fields("DS_PRATICAGEM_NAVIO"), "")} - GRT: {DecimalValue(.Fields("VL_GRT"), 0)} - Bandeira: {StringValue(.Fields("DS_PRATICAGEM_BANDEIRA"), "")}{vbNewLine}Houve participação de {StringValue(.Fields("QTD_PRATICOS"), "")} PRATICO(S)"

                    ' The value billed is the net amount scaled by the billing percentage. For
                    ' example, VL_TOTAL 1000, VL_DESCONTO 100, participation 60 and quantity 2
                    ' give a total of 900/100*60 = 540 and a unit price of 270. Decimal commas are
                    ' turned into dots, and single quotes in text are doubled for the SQL literal.
                    Dim queryImportarNota As String = $"INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO,CD_IMPORTACAO, CD_ITEM,                                                                           CD_MATERIAL,                                CD_USUARIO,      CD_VENDEDOR,     NR_QUANTIDADE,                                            VL_UNITARIO,                                                            VL_TOTAL,                                                                                                                  PR_COMISSAO,AL_ISS,PR_DESCONTO,                                                             VL_DESCONTO,                                                             DS_MATERIAL,                                   DS_UNIDADE,                                           X_SERVICO, DS_OBS,                                         VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA,  CD_OBRA) values
                                                                         ({codigoOrdem},{codigoOrdem},{CDbl(codigoItem) + ToInteger(.Fields("CD_ITEM").Value.ToString())},{.Fields("CD_MATERIAL").Value},{Codigo_Usuario},{IIf(codigoVendedor = "", "null", codigoVendedor)},{.Fields("NR_QUANTIDADE").Value.ToString()},{FormatDecimalValue((ToDouble(.Fields("VL_TOTAL").Value.ToString(), 0) - ToDouble(.Fields("VL_DESCONTO").Value.ToString(), 0)) / 100 * If(participacao = 0, 100, participacao) / ToDouble(.Fields("NR_QUANTIDADE").Value.ToString, 0))},{((ToDouble(.Fields("VL_TOTAL").Value.ToString(), 0) - ToDouble(.Fields("VL_DESCONTO").Value.ToString(), 0)) / 100 * If(participacao = 0, 100, participacao)).ToString().Replace(",", ".")},0.00       ,0.00  ,{.Fields("PR_DESCONTO").Value.ToString.Replace(",", ".")},{.Fields("VL_DESCONTO").Value.ToString.Replace(",", ".")},'{.Fields("DS_MATERIAL").Value.ToString.Replace("'", "''")}','{.Fields("DS_ABREVIATURA").Value.ToString.Replace("'", "''")}',1       ,'{dsIntensPraticagem.Replace("'", "''")}',0.00             , 0.00          , null)"
                    cnBanco.Execute(queryImportarNota)
                    .MoveNext()
                End While
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "TMP_IMPORTAR_LANCAMENTOS")
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Lists every pilot of the order grouped by item, with a per-item total that counts only rows
    ''' marked FATURA. It returns True only when the user answers Yes. After an exception the
    ''' function ends without a Return, so the caller gets False.
    ''' </summary>
    Public Function GerarMensagemValidacaoPraticosOrdemServico(codigoOrdem As String) As Boolean
        Dim tabela As New ADODB.Recordset
        Dim query As String
        Dim codigoItemtmp As String = "0"
        Dim somaParticipacao As Decimal = 0
        Dim numeroOrdem As Long
        If Not Long.TryParse(codigoOrdem, numeroOrdem) Then
            Return False
        End If
        codigoOrdem = numeroOrdem.ToString(System.Globalization.CultureInfo.InvariantCulture)
        Dim mensagem As String = $"Informações a verificar:{Environment.NewLine}"

        Try
            query = $"Select CD_ITEM_ORDEM, PR_PARTICIPACAO, TBL_PRATICAGEM_PRATICO.CD_PRATICAGEM_PRATICO, DS_PRATICAGEM_PRATICO, CASE X_FATURAMENTO when 0 then 'FATURA' when 1 then 'NÃO FATURA' end as X_FATURAMENTO
                        From TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO
                        Join TBL_PRATICAGEM_PRATICO On TBL_PRATICAGEM_PRATICO.CD_PRATICAGEM_PRATICO = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO.CD_PRATICAGEM_PRATICO
                        Where CD_ORDEM = {codigoOrdem}"
            With tabela
                .CursorLocation = 3
                Call .Open(query, cnBanco, 2, 2)
                While Not .EOF
                    ' A new item header starts whenever CD_ITEM_ORDEM changes from the previous
                    ' row, which assumes rows of one item arrive together. The running total of
                    ' the previous item is written before its sum is reset.
                    If codigoItemtmp = "0" Or codigoItemtmp <> StringValue(.Fields("CD_ITEM_ORDEM"), "") Then
                        If codigoItemtmp <> "0" Then
                            mensagem += $"Total percentual a faturar = {somaParticipacao}%{Environment.NewLine}{Environment.NewLine}"
                        End If

                        mensagem += $"Item {StringValue(.Fields("CD_ITEM_ORDEM"), "")}:{Environment.NewLine}"
                        codigoItemtmp = StringValue(.Fields("CD_ITEM_ORDEM"), "")
                        somaParticipacao = 0
                    End If

                    mensagem += $"Pratico {.Fields("CD_PRATICAGEM_PRATICO").Value}   {.Fields("DS_PRATICAGEM_PRATICO").Value.ToString.ToUpper}   {DecimalValue(.Fields("PR_PARTICIPACAO"), 0)}%   {.Fields("X_FATURAMENTO").Value}{Environment.NewLine}"
                    ' The CASE in the query turns X_FATURAMENTO 0 into 'FATURA'. For example,
                    ' pilots at 50% FATURA and 30% NÃO FATURA give "Total percentual a faturar =
                    ' 50%".
                    If .Fields("X_FATURAMENTO").Value = "FATURA" Then
                        somaParticipacao += DecimalValue(.Fields("PR_PARTICIPACAO"), 0)
                    End If

                    .MoveNext()
                End While
                ' The last item's total is added after the loop because no further item change
                ' will trigger it.
                mensagem += $"Total percentual a faturar = {somaParticipacao}%{Environment.NewLine}"

                .Close()
                tabela = Nothing

                Return MsgBox(mensagem, vbYesNo + vbQuestion, "Atenção") = MsgBoxResult.Yes
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO")
        End Try
    End Function

    ''' <summary>
    ''' Moves focus to the toolbar only when this form is the active MDI child of frm_Principal;
    ''' otherwise it does nothing.
    ''' </summary>
    Public Sub SetarFocoBarMenu(ByRef formulario As Form, ByRef barMenu As ToolStrip)
        If frm_Principal.ActiveMdiChild Is formulario Then
            barMenu.Focus()
        End If
    End Sub

End Module
