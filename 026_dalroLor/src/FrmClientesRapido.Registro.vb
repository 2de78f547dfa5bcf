' Edits one customer row of TBL_ENTIDADES through the single recordset TbEntidade. Localizar opens
' that row, fills the boxes, stores _codigoAtual and switches to browse mode. Novo clears the form
' for a new customer. Gravar checks the required fields on the main form's ErrorProvider, then
' either adds a row (when txtCodigo is not numeric) or writes into the row Localizar left open,
' and finally reloads it through Localizar. The Validating handlers check and format CPF/CNPJ,
' CEP, city, number and date, and a CPF/CNPJ already registered loads that customer instead of
' allowing a duplicate.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios

''' <summary>
''' The quick customer register the invoice screens open (frm_Notas_Faturamento_Simplificado reads
''' txtCodigo when it closes): the customer's main data written to TBL_ENTIDADES as the simplified
''' customer screen writes them, in the modes _AdicionarRegistro, _AlterarRegistro and
''' _LocalizarRegistro.
''' </summary>
Partial Public Class FrmClientesRapido

    ''' <summary>
    ''' Holds the customer now shown, opened by Localizar with a pessimistic lock; Gravar's update
    ''' path writes into whatever row this recordset holds open, so it must stay open between
    ''' loading and saving.
    ''' </summary>
    Private TbEntidade As New ADODB.Recordset

#Region "Registro"
    ''' <summary>
    ''' Add and alter modes unlock the fields; Excluir only in alter mode, since a new customer has
    ''' no row to delete. Browse mode locks the fields and allows only Novo and Editar. Any other
    ''' value changes nothing.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Modo As Byte)
        Select Case Modo
            Case _AdicionarRegistro, _AlterarRegistro
                Habilita_Campo(1, Me)
                btnSalvar.Enabled = True
                btnCancelar.Enabled = True
                btnExcluir.Enabled = (Modo = _AlterarRegistro)
                btnNovo.Enabled = False
                btnEditar.Enabled = False
            Case _LocalizarRegistro
                Habilita_Campo(2, Me)
                btnSalvar.Enabled = False
                btnCancelar.Enabled = False
                btnExcluir.Enabled = False
                btnNovo.Enabled = True
                btnEditar.Enabled = True
        End Select
    End Sub

    Private Sub Novo()
        ' Closing the recordset and blanking txtCodigo makes the next Gravar take its insert path.
        If TbEntidade.State = 1 Then TbEntidade.Close()
        Type_Cast(Me)
        txtCodigo.Text = ""
        lblCidade.Text = ""
        _codigoAtual = Nothing
        Controla_Botoes(_AdicionarRegistro)
        ' Focus is tried only when the box is enabled, as the fields may still be locked.
        If txtNrCpfCnpj.Enabled Then txtNrCpfCnpj.Focus()
    End Sub

    Private Sub Localizar(ByVal Codigo As Long)
        Try
            Dim Comando As New ADODB.Command
            Comando.ActiveConnection = ConexaoBd.CnBanco
            Comando.CommandText = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = ?)"
            ' The code goes in as a bigint parameter rather than being concatenated into the SQL.
            Comando.Parameters.Append(Comando.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, Codigo))

            With TbEntidade
                If .State = 1 Then .Close()
                .CursorLocation = CursorLocationEnum.adUseClient
                ' A client cursor with a pessimistic lock leaves the row editable for a later
                ' Gravar.
                .Open(Comando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' An unknown code closes the set and leaves the form and buttons as they were.
                If .EOF Then
                    .Close()
                    Exit Sub
                End If
                ' Turns a NULL column into a blank box and any other value into its text.
                Dim Ler = Sub(Campo As Control, Coluna As String)
                              Campo.Text = If(IsDBNull(TbEntidade.Fields(Coluna).Value), "", CStr(TbEntidade.Fields(Coluna).Value))
                          End Sub
                Ler(txtCodigo, "CD_ENTIDADE") : Ler(lblCod, "CD_ENTIDADE")
                Ler(txtEntidade, "DS_ENTIDADE") : Ler(txtFantasia, "DS_FANTASIA") : Ler(txtNrCpfCnpj, "NR_CPFCNPJ")
                Ler(txtCEP, "NR_CEP") : Ler(txtCidade, "CD_CIDADE") : Ler(txtEndereco, "DS_ENDERECO")
                Ler(txtNumero, "NR_NUMERO") : Ler(txtBairro, "DS_BAIRRO") : Ler(txtIE, "NR_IE")
                Ler(txtDDD, "NR_DDD") : Ler(txtTelefone, "NR_TELEFONE")
                Ler(txtTipoDocumentoViajante, "CD_TIPO_DOCUMENTO_VIAJANTE") : Ler(txtNumeroDocumentoViajante, "DS_DOCUMENTO_VIAJANTE")
                ' A valid date is shown as dd/MM/yyyy; NULL or anything else leaves the box blank.
                txtDtNascimento.Text = If(IsDate(.Fields("DT_ANIVERSARIO").Value), Format(CDate(.Fields("DT_ANIVERSARIO").Value), "dd/MM/yyyy"), "")
                _codigoAtual = .Fields("CD_ENTIDADE").Value
            End With

            ' Runs after the boxes are filled so the label follows the city code just loaded; it
            ' also refreshes _dsUf.
            lblCidade.Text = Descricao_Cidade(txtCidade.Text)
            Controla_Botoes(_LocalizarRegistro)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>"CIDADE/UF" of the city code, blank when there is none.</summary>
    Private Function Descricao_Cidade(ByVal Codigo As String) As String
        ' A blank or non-numeric code returns "" without a query.
        If Not IsNumeric(Codigo) Then Return ""
        Dim Rst As Recordset = Executar_Consulta("SELECT DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE (CD_CIDADE = ?)", CLng(Codigo))
        ' Builds "CITY/UF" from the two columns; for example a city "X" in state "SC" gives
        ' "X/SC".
        Dim Descricao As String = If(Rst.EOF, "", Rst.Fields("DS_CIDADE").Value & "/" & Rst.Fields("DS_UF").Value)
        ' _dsUf is set only when the city exists; otherwise it keeps its earlier value.
        If Not Rst.EOF Then _dsUf = Convert.ToString(Rst.Fields("DS_UF").Value)
        Rst.Close()
        Return Descricao
    End Function

    ''' <summary>Required as on the simplified customer screen; a foreigner goes with 00.000.000/0000-00 and a travel document.</summary>
    Private Sub Gravar()
        Try
            ' Save is disabled in browse mode, so nothing is written unless the form is in add or
            ' alter mode.
            If btnSalvar.Enabled = False Then Exit Sub

            ' A foreigner gets this placeholder before the checks, so the CPF/CNPJ requirement
            ' passes.
            If cbEstrangeiro.Checked Then txtNrCpfCnpj.Text = "00.000.000/0000-00"
            ' Each pair holds an error message or "". The CEP rule counts characters after
            ' removing the hyphen: "89200-00" becomes 7 characters and fails.
            Dim Obrigatorios As New List(Of KeyValuePair(Of Control, String)) From {
                New KeyValuePair(Of Control, String)(txtEntidade, If(Trim(txtEntidade.Text) = "", "Razão Social do Cliente é Obrigatório.", "")),
                New KeyValuePair(Of Control, String)(txtFantasia, If(Trim(txtFantasia.Text) = "", "Nome Fantasia é Obrigatório.", "")),
                New KeyValuePair(Of Control, String)(txtNrCpfCnpj, If(Trim(txtNrCpfCnpj.Text) = "", "Número do CNPJ/CPF é Obrigatório.", "")),
                New KeyValuePair(Of Control, String)(txtCEP, If(Len(Trim(Replace(txtCEP.Text, "-", ""))) < 8, "Número do CEP é Obrigatório.", "")),
                New KeyValuePair(Of Control, String)(txtCidade, If(Not IsNumeric(txtCidade.Text), "Código da Cidade é Obrigatório.", "")),
                New KeyValuePair(Of Control, String)(txtEndereco, If(Trim(txtEndereco.Text) = "", "Descrição do Endereço é Obrigatório.", "")),
                New KeyValuePair(Of Control, String)(txtBairro, If(Trim(txtBairro.Text) = "", "Descrição do Bairro é Obrigatório.", "")),
                New KeyValuePair(Of Control, String)(txtNumero, If(Not IsNumeric(txtNumero.Text), "Número do Endereço é Obrigatório.", "")),
                New KeyValuePair(Of Control, String)(txtNumeroDocumentoViajante, If(cbEstrangeiro.Checked AndAlso Trim(txtNumeroDocumentoViajante.Text) = "", "Número do Documento do Viajante é Obrigatório.", ""))}
            For Each Item In Obrigatorios
                ' Only failures are posted, so errors left earlier by the Validating handlers stay
                ' and still block the save below.
                If Item.Value <> "" Then Provider_Erro(frm_Principal.ErrorProvider, Item.Key, Item.Value, ErrorIconAlignment.MiddleLeft)
            Next
            ' Any error on this form stops the save and moves focus to the first field with an
            ' error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            With TbEntidade
                ' A non-numeric code means a new customer. The set is opened on code 0 only to get
                ' an updatable set of the table's columns for AddNew. Creator user, branch and
                ' customer flag are written only on insert.
                If Not IsNumeric(txtCodigo.Text) Then
                    If .State = 1 Then .Close()
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .Open("SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)", ConexaoBd.CnBanco, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_FILIAL").Value = Codigo_Filial
                    .Fields("X_CLIENTE").Value = 1
                End If
                ' From here both paths fill the same columns, on the new row or on the row
                ' Localizar opened.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("NR_CPFCNPJ").Value = txtNrCpfCnpj.Text
                ' The digits-only copy is what txtNrCpfCnpj_Validating searches for duplicates.
                .Fields("NR_CPFCNPJ_SEM_FORMATO").Value = Replace(Replace(Replace(txtNrCpfCnpj.Text, ".", ""), "/", ""), "-", "")
                .Fields("DS_ENTIDADE").Value = txtEntidade.Text
                .Fields("DS_FANTASIA").Value = txtFantasia.Text
                .Fields("NR_CEP").Value = txtCEP.Text
                ' CLng cannot fail here, because the checks above required numeric city and
                ' number.
                .Fields("CD_CIDADE").Value = CLng(txtCidade.Text)
                ' The address is cut to its first 60 characters.
                .Fields("DS_ENDERECO").Value = Mid(txtEndereco.Text, 1, 60)
                .Fields("NR_NUMERO").Value = CLng(txtNumero.Text)
                .Fields("DS_BAIRRO").Value = txtBairro.Text
                ' A blank state registration is stored as "ISENTO".
                .Fields("NR_IE").Value = If(Trim(txtIE.Text) = "", "ISENTO", txtIE.Text)
                ' Blank optional fields are stored as NULL rather than empty strings.
                .Fields("NR_DDD").Value = If(Trim(txtDDD.Text) <> "", CObj(txtDDD.Text), DBNull.Value)
                .Fields("NR_TELEFONE").Value = If(Trim(txtTelefone.Text) <> "", CObj(txtTelefone.Text), DBNull.Value)
                .Fields("DT_ANIVERSARIO").Value = If(IsDate(txtDtNascimento.Text), CObj(CDate(txtDtNascimento.Text)), DBNull.Value)
                .Fields("CD_TIPO_DOCUMENTO_VIAJANTE").Value = If(IsNumeric(txtTipoDocumentoViajante.Text), CObj(CLng(txtTipoDocumentoViajante.Text)), DBNull.Value)
                .Fields("DS_DOCUMENTO_VIAJANTE").Value = If(Trim(txtNumeroDocumentoViajante.Text) <> "", CObj(txtNumeroDocumentoViajante.Text), DBNull.Value)
                ' The timestamp comes from the database server, not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                .Update()
                ' After Update the row carries its key, so a new customer's code is read back
                ' here.
                txtCodigo.Text = CStr(.Fields("CD_ENTIDADE").Value)
            End With

            ' Reloading reopens the saved row and returns the form to browse mode.
            Localizar(CLng(txtCodigo.Text))
        Catch ex As Exception
            ' Drops the pending edits on the open row so it is not left half changed.
            If TbEntidade.State = 1 Then TbEntidade.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Call Novo()
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Call Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        ' Editing is allowed only when a customer is loaded.
        If IsNumeric(txtCodigo.Text) Then Controla_Botoes(_AlterarRegistro)
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        frm_Principal.ErrorProvider.Clear()
        ' Cancel throws away typed changes by reloading the stored row, or clears the form when
        ' there is none.
        If IsNumeric(txtCodigo.Text) Then Localizar(CLng(txtCodigo.Text)) Else Novo()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Try
            If Not IsNumeric(txtCodigo.Text) Then Exit Sub
            If MsgBox("Confirma Exclusão do Cliente : " & txtEntidade.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' Releases the row the recordset holds open before deleting it.
            If TbEntidade.State = 1 Then TbEntidade.Close()
            Executar_Consulta("DELETE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = ?)", CLng(txtCodigo.Text))
            Call Novo()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Try
            ' Reset so that closing the search without choosing leaves 0 and nothing is loaded.
            Codigo_Pesquisado = 0
            frm_Nome = Me.Name
            frm_PesqEntidades.Text = "Pesquisa Clientes"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' The search screen puts the chosen code in Codigo_Pesquisado, which is read after it
            ' closes.
            If Codigo_Pesquisado > 0 Then Localizar(CLng(Codigo_Pesquisado))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me, "TBL_ENTIDADES", "SEL_ENTIDADES")
    End Sub
#End Region

#Region "Campos"
    ''' <summary>Enter goes on to the next field, as the register screens' Enter_Tab does.</summary>
    Private Sub Campo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBairro.KeyDown, txtCEP.KeyDown, txtDtNascimento.KeyDown, txtEndereco.KeyDown,
                                                                          txtEntidade.KeyDown, txtFantasia.KeyDown, txtNrCpfCnpj.KeyDown, txtNumero.KeyDown,
                                                                          txtNumeroDocumentoViajante.KeyDown, txtCodigo.KeyDown, txtCidade.KeyDown
        ' Enter is swallowed and moves focus on, with wrap-around. The search key opens the city
        ' search from txtCidade and the customer search from txtCodigo.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        ElseIf e.KeyCode = Cd_Campo_Pesq AndAlso sender Is txtCidade Then
            Call btnCidade_Click(sender, e)
        ElseIf e.KeyCode = Cd_Campo_Pesq AndAlso sender Is txtCodigo Then
            Call btnPesquisar_Click(sender, e)
        End If
    End Sub

    Private Sub Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBairro.KeyPress, txtEndereco.KeyPress, txtEntidade.KeyPress, txtFantasia.KeyPress
        ' Letras filters each typed character in the name, trade name, address and district boxes.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub Obrigatorio_Validating(sender As Object, e As CancelEventArgs) Handles txtEntidade.Validating, txtFantasia.Validating, txtEndereco.Validating, txtBairro.Validating
        Dim Campo As Control = CType(sender, Control)
        ' The message is chosen by sender; the last fallback covers txtBairro.
        Dim Mensagem As String = If(Campo Is txtEntidade, "Razão Social do Cliente é Obrigatório.", If(Campo Is txtFantasia, "Nome Fantasia é Obrigatório.",
                                 If(Campo Is txtEndereco, "Descrição do Endereço é Obrigatório.", "Descrição do Bairro é Obrigatório.")))
        Provider_Erro(frm_Principal.ErrorProvider, Campo, If(Trim(Campo.Text) = "", Mensagem, ""), ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub txtEndereco_TextChanged(sender As Object, e As EventArgs) Handles txtEndereco.TextChanged
        ' Address lookup needs a resolved city and more than 3 address characters: "Rua" keeps it
        ' off, "Rua A" turns it on.
        btnBuscarCep.Enabled = Not String.IsNullOrEmpty(txtCidade.Text) AndAlso Not String.IsNullOrEmpty(lblCidade.Text) AndAlso txtEndereco.Text.Length > 3
    End Sub

    Private Sub txtCodigo_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigo.Validating
        ' Skips the placeholder text shown in an empty box.
        If txtCodigo.Text = txt_DescCampo Then Exit Sub
        If IsNumeric(txtCodigo.Text) Then Localizar(CLng(txtCodigo.Text))
    End Sub

    ''' <summary>
    ''' An 11-digit CPF or 14-digit CNPJ, checked and shown with its mask; one already registered is
    ''' shown instead of registered again. A foreigner has none.
    ''' </summary>
    Private Sub txtNrCpfCnpj_Validating(sender As Object, e As CancelEventArgs) Handles txtNrCpfCnpj.Validating
        Try
            ' Foreigners and the placeholder text are not checked.
            If cbEstrangeiro.Checked OrElse txtNrCpfCnpj.Text = txt_DescCampo Then Exit Sub
            ' Strips the mask: "111.222.333-44" becomes the 11 digits "11122233344".
            Dim Numero As String = Replace(Replace(Replace(txtNrCpfCnpj.Text, ".", ""), "/", ""), "-", "")
            If Numero = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txtNrCpfCnpj, "Número do CNPJ/CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf Len(Numero) = 11 AndAlso CPF_Valido(Numero) Then
                ' An 11-digit CPF that passes its check is masked as 3.3.3-2 digits.
                txtNrCpfCnpj.Text = Mid(Numero, 1, 3) & "." & Mid(Numero, 4, 3) & "." & Mid(Numero, 7, 3) & "-" & Mid(Numero, 10, 2)
                Provider_Erro(frm_Principal.ErrorProvider, txtNrCpfCnpj, "", ErrorIconAlignment.MiddleLeft)
            ElseIf Len(Numero) = 14 AndAlso UtilitarioTexto.CnpjValido(Numero) Then
                ' A 14-digit CNPJ that passes its check is masked as 2.3.3/4-2 digits.
                txtNrCpfCnpj.Text = Mid(Numero, 1, 2) & "." & Mid(Numero, 3, 3) & "." & Mid(Numero, 6, 3) & "/" & Mid(Numero, 9, 4) & "-" & Mid(Numero, 13, 2)
                Provider_Erro(frm_Principal.ErrorProvider, txtNrCpfCnpj, "", ErrorIconAlignment.MiddleLeft)
            Else
                ' Any other length or failed check digit keeps the error and skips the duplicate
                ' lookup.
                Provider_Erro(frm_Principal.ErrorProvider, txtNrCpfCnpj, "Informe um CNPJ ou CPF Válido.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Duplicates are looked up only while adding, matched on the digits-only column.
            If Not IsNumeric(txtCodigo.Text) AndAlso Numero <> "" Then
                Dim Rst As Recordset = Executar_Consulta("SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (NR_CPFCNPJ_SEM_FORMATO = ?)", Numero)
                Dim Existente As Object = If(Rst.EOF, Nothing, Rst.Fields("CD_ENTIDADE").Value)
                Rst.Close()
                If Existente IsNot Nothing Then
                    MsgBox("CNPJ/CPF já Cadastrado para o Cliente " & Existente & ".", MsgBoxStyle.Information, My.Application.Info.Title)
                    ' The existing customer is loaded instead, so the form switches to browse
                    ' mode.
                    Localizar(CLng(Existente))
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCEP_Validating(sender As Object, e As CancelEventArgs) Handles txtCEP.Validating
        Dim Cep As String = Trim(Replace(txtCEP.Text, "-", ""))
        ' An empty CEP raises no error here, since Gravar demands it; a typed one must be exactly
        ' 8 digits.
        Provider_Erro(frm_Principal.ErrorProvider, txtCEP, If(Cep <> "" AndAlso (Not IsNumeric(Cep) OrElse Len(Cep) <> 8), "Número do CEP é Obrigatório.", ""), ErrorIconAlignment.MiddleLeft)
        _cep = Cep
    End Sub

    Private Sub btnCidade_Click(sender As Object, e As EventArgs) Handles btnCidade.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCidade_Validating(sender As Object, e As CancelEventArgs) Handles txtCidade.Validating
        Try
            ' A numeric code must exist; an unknown one cancels validation so focus stays in the
            ' box.
            If IsNumeric(txtCidade.Text) Then
                lblCidade.Text = Descricao_Cidade(txtCidade.Text)
                If lblCidade.Text = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtCidade, "Nenhuma Cidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txtCidade, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Typed text becomes the search value on the city search, which is expected to
                ' leave a code in txtCidade.
                If txtCidade.Text <> "" Then
                    frm_Nome = Me.Name
                    frm_PesqCidade.valorPesquisar = txtCidade.Text
                    Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
                End If
                ' When no code came back, the box and label are cleared and the field is flagged
                ' as required.
                If Not IsNumeric(txtCidade.Text) Then
                    txtCidade.Text = ""
                    lblCidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txtCidade, "Código da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' The same address lookup rule as txtEndereco_TextChanged, re-checked now that the
            ' city may have changed.
            btnBuscarCep.Enabled = Not String.IsNullOrEmpty(txtCidade.Text) AndAlso Not String.IsNullOrEmpty(lblCidade.Text) AndAlso txtEndereco.Text.Length > 3
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtNumero_Validating(sender As Object, e As CancelEventArgs) Handles txtNumero.Validating
        ' A blank number is accepted here and refused only by Gravar.
        Provider_Erro(frm_Principal.ErrorProvider, txtNumero, If(Trim(txtNumero.Text) <> "" AndAlso Not IsNumeric(txtNumero.Text), "Número do Endereço é Obrigatório.", ""), ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub txtDtNascimento_Validating(sender As Object, e As CancelEventArgs) Handles txtDtNascimento.Validating
        ' A blank date is allowed. A date Format_Data rejects cancels validation and keeps focus.
        If Trim(txtDtNascimento.Text) = "" Then
        ElseIf Format_Data(txtDtNascimento, txtDtNascimento.Text) = False Then
            e.Cancel = True
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtDtNascimento, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txtNumeroDocumentoViajante_Validating(sender As Object, e As CancelEventArgs) Handles txtNumeroDocumentoViajante.Validating
        ' The travel document is required only for a foreigner.
        Provider_Erro(frm_Principal.ErrorProvider, txtNumeroDocumentoViajante, If(cbEstrangeiro.Checked AndAlso Trim(txtNumeroDocumentoViajante.Text) = "", "Número do Documento do Viajante é Obrigatório.", ""), ErrorIconAlignment.MiddleLeft)
    End Sub
#End Region

End Class
