' Copies records from the database behind ConexaoBd.CnBanco_Mivorio_Tributario into the main
' database on ConexaoBd.CnBanco. Cities become X_PLANOCTB accounts, TAB_HISTO_CNTB rows become
' X_HISTORICO_CTB rows, and tab_natu_forne rows become X_PESSOAS rows. btn_Executar_Click runs one
' import routine for each checked item of ckd_Opcoes, in list order. Each routine reads its source
' forward, writes one target row per source row with AddNew/Update, and moves the shared
' ProgressBar and status text forward. At the end it adds a result node to TreeView. The people
' import calls Busca_Cidade_Mivorio_Empresarial once per row to turn a city name and state into a
' code in the main database. The other handlers fill and validate the company, branch and date
' fields through shared helpers.
Imports System.io
Imports ADODB
Imports System.Diagnostics

Public Class frm_Importar_Mivorio_Tributario

    ''' <summary>
    ''' Copies each city whose cd_cidade is at least the code the user types into X_PLANOCTB as an
    ''' account of type 1. The account code is the city code, description and abbreviation are the
    ''' city description, and the synonym is no_cidade_sinonimia. Both recordsets are declared
    ''' outside the Try so the Finally block can close them on every path, including an error in the
    ''' middle of the loop.
    ''' </summary>
    Private Sub Integrar_Plano_Contas()
        Dim c_Cidades As New ADODB.Recordset
        Dim X_Planoctb As New ADODB.Recordset
        Try
            Dim sql As String = String.Empty
            Dim Pesq As String

            ' Client-side cursors let RecordCount and AbsolutePosition report real values, which
            ' the progress bar and status text depend on.
            c_Cidades.ActiveConnection = ConexaoBd.CnBanco_Mivorio_Tributario
            c_Cidades.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            X_Planoctb.ActiveConnection = ConexaoBd.CnBanco
            X_Planoctb.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' Target rows with NUM_LINHAS = 0 are removed before the copy. Rows with any other
            ' value are kept, so a second run adds to them.
            CnBanco.Execute("DELETE FROM X_PLANOCTB WHERE NUM_LINHAS = 0")
            Dim X_Planoctb_O As ADODB.Recordset = CnBanco.Execute("SELECT * FROM X_PLANOCTB")

            With c_Cidades
                frm_Principal.st_Status.Text = "Consultando Codigos das Cidades"
                Application.DoEvents()
                Pesq = InputBox("DIGITE O CODIGO INICIAL DAS CIDADES (EX: 0001)", My.Application.Info.Title)
                ' A non-numeric entry ends the method here; the Finally block still runs and finds
                ' nothing open to close.
                If Not IsNumeric(Pesq) Then Exit Sub
                ' The typed code is the first city read; the rows follow in code order.
                Dim Cmd_Cidades As New ADODB.Command
                Cmd_Cidades.ActiveConnection = ConexaoBd.CnBanco_Mivorio_Tributario
                Cmd_Cidades.CommandText = "SELECT * FROM tab_cida WHERE cd_cidade >= ? ORDER BY cd_cidade"
                ' The typed code travels as a 255-character text parameter bound to the ?, not as
                ' part of the SQL text.
                Cmd_Cidades.Parameters.Append(Cmd_Cidades.CreateParameter("cd_cidade", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Pesq))
                ' The arguments 2 and 1 are adOpenDynamic and adLockReadOnly. With a client-side
                ' cursor ADO delivers a static copy, and this loop reads it only forward.
                .Open(Cmd_Cidades, , 2, 1)
                sql = String.Empty
                ' The bar is reset only when rows exist. With zero rows the loop never runs and
                ' the bar keeps its previous state.
                If .RecordCount > 0 Then
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = c_Cidades.RecordCount
                    ProgressBar.Visible = True
                End If
                While Not .EOF

                    ' AbsolutePosition starts at 1, so the first of 250 rows shows "Importando
                    ' Registro 1 de 250".
                    frm_Principal.st_Status.Text = "Importando Registro " & .AbsolutePosition & " de " & .RecordCount
                    Application.DoEvents()

                    With X_Planoctb
                        frm_Principal.st_Status.Text = "Adicionando Plano de Contas Contabeis"
                        Application.DoEvents()
                        ' The target is opened only once, on the first source row, over the whole
                        ' table with lock type 2 (adLockPessimistic). It stays open for the rest
                        ' of the loop, so with no source rows it is never opened.
                        If .State = ADODB.ObjectStateEnum.adStateClosed Then
                            sql = "SELECT * FROM X_PLANOCTB"
                            .Open(sql, , 2, 2)
                            sql = String.Empty
                        End If
                        ' Each AddNew/Update pair writes one row at once. Rows written before a
                        ' failure stay in the table; only the pending row is cancelled in Finally.
                        .AddNew()
                        .Fields("CD_CONTA").Value = c_Cidades.Fields("cd_cidade").Value
                        .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                        .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                        .Fields("CD_USUARIOA").Value = Variaveis.Codigo_Usuario
                        .Fields("TP_CONTA").Value = 1
                        .Fields("DS_CONTA").Value = c_Cidades.Fields("ds_cidade").Value
                        .Fields("ABREV").Value = c_Cidades.Fields("ds_cidade").Value
                        .Fields("SINONIMO").Value = c_Cidades.Fields("no_cidade_sinonimia").Value
                        .Update()
                        ' The bar advances only after a successful Update, so it reaches Maximum
                        ' just as the last row is written.
                        ProgressBar.Value = ProgressBar.Value + 1
                    End With
                    .MoveNext()
                End While
            End With
            frm_Principal.st_Status.Text = "Importação Concluida"
            Application.DoEvents()
            Dim tnoFilho As TreeNode = TreeView.Nodes.Add("PLANO DE CONTAS FINALIZADO")
            ' The empty node separates this result from the next routine's node in the TreeView.
            TreeView.Nodes.Add("")
        Catch ex As Exception
            ' The message ends with the method name, for example "... - Metodo:
            ' Integrar_Plano_Contas". The loop stops at the failing row.
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        Finally
            If c_Cidades.State = ADODB.ObjectStateEnum.adStateOpen Then c_Cidades.Close()
            If X_Planoctb.State = ADODB.ObjectStateEnum.adStateOpen Then
                ' A row left half-added by an error is dropped first; with none, the cancel fails
                ' and is ignored.
                Try
                    X_Planoctb.CancelUpdate()
                Catch
                End Try
                X_Planoctb.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies every TAB_HISTO_CNTB row, with no filter, into X_HISTORICO_CTB. It strips marker text
    ''' from the description and sets four flags to 1. Its cleanup sits at the end of the Try, so
    ''' the recordsets are closed there only when the loop completes.
    ''' </summary>
    Private Sub Integrar_Historico_Ctb()
        Try
            Dim sql As String = String.Empty
            Dim SQL_Historico_Cntb As New ADODB.Recordset
            Dim X_Historico_Cntb As New ADODB.Recordset
            Dim Ds_Historico As String

            SQL_Historico_Cntb.ActiveConnection = ConexaoBd.CnBanco_Mivorio_Tributario
            SQL_Historico_Cntb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            X_Historico_Cntb.ActiveConnection = ConexaoBd.CnBanco
            X_Historico_Cntb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' As in the account import, only target rows with NUM_LINHAS = 0 are cleared before
            ' inserting.
            CnBanco.Execute("DELETE FROM X_HISTORICO_CTB where NUM_LINHAS = 0")
            With SQL_Historico_Cntb
                frm_Principal.st_Status.Text = "Consultando Codigos das Cidades"
                Application.DoEvents()
                sql = "SELECT * FROM TAB_HISTO_CNTB"
                .Open(sql, , 2, 1)
                sql = String.Empty
                If .RecordCount > 0 Then
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = SQL_Historico_Cntb.RecordCount
                    ProgressBar.Visible = True
                End If
                While Not .EOF
                    frm_Principal.st_Status.Text = "Importando Registro " & .AbsolutePosition & " de " & .RecordCount
                    Application.DoEvents()
                    With X_Historico_Cntb
                        frm_Principal.st_Status.Text = "Adicionando Plano de Contas Contabeis"
                        Application.DoEvents()
                        ' Opened lazily on the first source row with pessimistic locking, then
                        ' reused for every later row.
                        If .State = ADODB.ObjectStateEnum.adStateClosed Then
                            sql = "SELECT * FROM X_HISTORICO_CTB"
                            .Open(sql, , 2, 2)
                            sql = String.Empty
                        End If
                        .AddNew()
                        ' The three markers are removed wherever they occur, without trimming.
                        ' "--> PAGTO FORNECEDOR - NULO" loses "-->" and then "- NULO", leaving "
                        ' PAGTO FORNECEDOR " with its outer spaces.
                        Ds_Historico = Replace(SQL_Historico_Cntb.Fields("ds_histo_cntb").Value, "-->", "")
                        Ds_Historico = Replace(Ds_Historico, "<--", "")
                        Ds_Historico = Replace(Ds_Historico, "- NULO", "")
                        .Fields("CD_HISTORICO").Value = SQL_Historico_Cntb.Fields("cd_histo_cntb").Value
                        .Fields("DS_HISTORICO").Value = Ds_Historico
                        .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                        .Fields("CD_USUARIOA").Value = Variaveis.Codigo_Usuario
                        ' NUM_CRITERIO, ST_USADO_PADRAO, AUDITADO and BC_DESONERACAO are set to 1
                        ' for every imported row, whatever the source holds.
                        .Fields("NUM_CRITERIO").Value = 1
                        .Fields("ST_USADO_PADRAO").Value = 1
                        .Fields("AUDITADO").Value = 1
                        .Fields("BC_DESONERACAO").Value = 1
                        .Update()
                        ProgressBar.Value = ProgressBar.Value + 1
                    End With
                    .MoveNext()
                End While
            End With
            frm_Principal.st_Status.Text = "Importação Concluida"
            Application.DoEvents()
            Dim tnoFilho As TreeNode = TreeView.Nodes.Add("CONCLUIDO HISTÓRICOS DE CONTABILIDADE")
            Dim tnoFilho2 As TreeNode = TreeView.Nodes.Add("")

            ' The recordsets are closed and released only on the success path; the Catch block
            ' does not close them.
            If SQL_Historico_Cntb.State = ADODB.ObjectStateEnum.adStateOpen Then SQL_Historico_Cntb.Close()
            If X_Historico_Cntb.State = ADODB.ObjectStateEnum.adStateOpen Then X_Historico_Cntb.Close()
            SQL_Historico_Cntb = Nothing
            X_Historico_Cntb = Nothing
            Ds_Historico = String.Empty
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every tab_natu_forne row into X_PESSOAS, without clearing the target first. It
    ''' resolves the city code through the main database and puts a default into three columns when
    ''' the source value is null. Every other column is copied as it stands, so a null source value
    ''' reaches the target as null.
    ''' </summary>
    Private Sub Integrar_Pessoas()
        Try
            Dim sql As String = String.Empty
            Dim SQL_Pessoas As New ADODB.Recordset
            Dim X_Pessoas As New ADODB.Recordset

            SQL_Pessoas.ActiveConnection = ConexaoBd.CnBanco_Mivorio_Tributario
            SQL_Pessoas.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            X_Pessoas.ActiveConnection = ConexaoBd.CnBanco
            X_Pessoas.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim X_Pessoas_S As ADODB.Recordset = CnBanco.Execute("SELECT * FROM X_PESSOAS")
            With SQL_Pessoas
                frm_Principal.st_Status.Text = "Consultando Codigos das Cidades"
                Application.DoEvents()
                sql = "SELECT * FROM tab_natu_forne"
                .Open(sql, , 2, 1)
                sql = String.Empty
                If .RecordCount > 0 Then
                    ProgressBar.Value = 0
                    ProgressBar.Maximum = SQL_Pessoas.RecordCount
                    ProgressBar.Visible = True
                End If
                While Not .EOF
                    frm_Principal.st_Status.Text = "Importando Registro " & .AbsolutePosition & " de " & .RecordCount
                    Application.DoEvents()
                    With X_Pessoas
                        frm_Principal.st_Status.Text = "Adicionando Plano de Contas Contabeis"
                        Application.DoEvents()
                        If .State = ADODB.ObjectStateEnum.adStateClosed Then
                            sql = "SELECT * FROM X_PESSOAS"
                            .Open(sql, , 2, 2)
                            sql = String.Empty
                        End If
                        .AddNew()
                        ' The person code is taken from the source's ID_Natureza, not from its
                        ' codigo column.
                        .Fields("CODIGO").Value = SQL_Pessoas.Fields("ID_Natureza").Value

                        ' One lookup query runs against the main database for each source row. A
                        ' city and state with no match there yield code 1.
                        .Fields("CD_CIDADE").Value = Busca_Cidade_Mivorio_Empresarial(SQL_Pessoas.Fields("ds_cidade").Value, SQL_Pessoas.Fields("cs_est").Value)

                        .Fields("CD_FILIAL").Value = Variaveis.Codigo_Filial
                        .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                        .Fields("CD_USUARIOA").Value = Variaveis.Codigo_Usuario

                        .Fields("DS_NATUREZA").Value = SQL_Pessoas.Fields("ds_Natureza").Value
                        .Fields("RAZAO_SOCIAL").Value = SQL_Pessoas.Fields("ds_Natureza").Value
                        ' The trade name joins no_fant and codigo with " - ", so "LOJA" with code
                        ' 15 becomes "LOJA - 15".
                        .Fields("FANTASIA").Value = SQL_Pessoas.Fields("no_fant").Value & " - " & SQL_Pessoas.Fields("codigo").Value

                        ' A null clif_emite gives type "1"; otherwise the source value is copied.
                        If IsDBNull(SQL_Pessoas.Fields("clif_emite").Value) Then
                            .Fields("TP_FORNECEDOR").Value = "1"
                        Else
                            .Fields("TP_FORNECEDOR").Value = SQL_Pessoas.Fields("clif_emite").Value
                        End If

                        .Fields("CD_POSTAL").Value = SQL_Pessoas.Fields("NO_CEP").Value
                        .Fields("ENDERECO").Value = SQL_Pessoas.Fields("NO_LOGRADOURO").Value

                        ' NUMERO comes from nu_caixa_postal and defaults to "1" when that is null.
                        If IsDBNull(SQL_Pessoas.Fields("nu_caixa_postal").Value) Then
                            .Fields("NUMERO").Value = "1"
                        Else
                            .Fields("NUMERO").Value = SQL_Pessoas.Fields("nu_caixa_postal").Value
                        End If

                        .Fields("BAIRRO").Value = SQL_Pessoas.Fields("NO_BAIRRO").Value
                        .Fields("COMISSAO").Value = SQL_Pessoas.Fields("PE_PEMCOMI").Value
                        .Fields("CNPJ").Value = SQL_Pessoas.Fields("CPF_CNPJ").Value
                        .Fields("INSC_EST").Value = SQL_Pessoas.Fields("NU_INSC_EST").Value

                        ' A null phone is stored as "0".
                        If IsDBNull(SQL_Pessoas.Fields("no_fone").Value) Then
                            .Fields("TELEFONE").Value = "0"
                        Else
                            .Fields("TELEFONE").Value = SQL_Pessoas.Fields("no_fone").Value
                        End If

                        .Fields("ST_ATIVO").Value = SQL_Pessoas.Fields("ATIVO").Value

                        ' ST_ASSOCIADO and TP_PESSOA are fixed at 1 for every imported person.
                        .Fields("ST_ASSOCIADO").Value = 1
                        .Fields("TP_PESSOA").Value = 1
                        .Update()
                        ProgressBar.Value = ProgressBar.Value + 1
                    End With
                    .MoveNext()
                End While
            End With
            frm_Principal.st_Status.Text = "Importação Concluida"
            Application.DoEvents()
            TreeView.Nodes.Add("CONCLUIDO PESSOAS DO MIVORIO")
            TreeView.Nodes.Add("")

            ' Cleanup runs only after the loop finishes. An exception skips it and goes straight
            ' to Trata_Erros.
            If SQL_Pessoas.State = ADODB.ObjectStateEnum.adStateOpen Then SQL_Pessoas.Close()
            If X_Pessoas.State = ADODB.ObjectStateEnum.adStateOpen Then X_Pessoas.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the CD_CIDADE of the first TAB_CIDA row in the main database whose DS_CIDADE and
    ''' ID_UF_CIDADE match, or 1 when none matches. If the query throws, the error is reported and
    ''' the function returns 0, the default for an Integer result that was never assigned.
    ''' </summary>
    Private Function Busca_Cidade_Mivorio_Empresarial(ByVal Cidade As String, ByVal UF As String) As Integer
        Try
            Dim Sql As String
            Dim Rst As ADODB.Recordset

            frm_Principal.st_Status.Text = "Pesquisando Cidade"
            Application.DoEvents()

            Rst = New ADODB.Recordset
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Quotes are handled differently for the two inputs. The city, after TirarAcento,
                ' has its quotes removed, so "D'Oeste" is searched as "DOeste". The state has each
                ' quote doubled, so it is compared literally.
                Sql = "SELECT CD_CIDADE FROM TAB_CIDA WHERE DS_CIDADE = '" & Replace(TirarAcento(Cidade), "'", "") & "' AND ID_UF_CIDADE = '" & Replace(UF, "'", "''") & "'"
                .Open(Sql, , 2, 1)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    Busca_Cidade_Mivorio_Empresarial = .Fields("CD_CIDADE").Value
                Else
                    Busca_Cidade_Mivorio_Empresarial = 1
                End If
                .Close()
            End With

        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Sends Shift+Tab and Tab, which move focus away and back, then the key text
    ''' Busca_Descricao_Tecla returns for Cd_Sair, then Tab. The exit key reaches the form's KeyDown
    ''' handler as if typed.
    ''' </summary>
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("+{TAB}" & "{TAB}" & Busca_Descricao_Tecla(Cd_Sair) & "{TAB}")
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        ComFocus(Me, txt_DtInicial, "Informe a Data Inicial", 0)
    End Sub
    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, txt_DtInicial, 1)
    End Sub
    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Each typed character is passed by its code to Numeros, and the returned code replaces
        ' the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An empty field only sets the error marker and does not cancel, so focus can still leave. A
    ''' date that Format_Data rejects cancels the move. When the final date is not yet a valid date,
    ''' it takes the initial date.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If txt_DtInicial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Campo Obrigatório")
                Return
            End If

            If Trim(txt_DtInicial.Text) <> "" Then
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True
                    Return
                End If
                If Not IsDate(txt_DtFinal.Text) Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                    Return
                End If
            Else
                txt_DtFinal.Text = ""
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------
    '                                        DATA FINAL
    '------------------------------------------------------------------------------------------------------
    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        ComFocus(Me, txt_DtFinal, "Informe a Data Final", 0)
    End Sub
    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub
    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Mirrors the initial-date check. An empty field is flagged without cancelling, and a rejected
    ''' format cancels the move.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If txt_DtFinal.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Campo Obrigatório")
                Return
            End If
            If Trim(txt_DtFinal.Text) <> "" Then
                If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                    e.Cancel = True
                    Return
                End If
                ' When the initial date is not yet a valid date, it is filled with the final date.
                If Not IsDate(txt_DtInicial.Text) Then
                    txt_DtInicial.Text = txt_DtFinal.Text
                    Return
                End If
            Else
                txt_DtFinal.Text = ""
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        ComFocus(Me, txt_Empresa, "Informe o Código da Empresa", 1)
    End Sub
    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub
    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The Cd_Campo_Pesq key opens the company search, the same way the search button does.
    ''' </summary>
    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Skipped when the text equals txt_DescCampo. A numeric code is looked up in TAB_EMPR: no row
    ''' flags "Código inválido" and keeps focus, while a match shows no_Empresa and clears the
    ''' marker. Non-numeric text, including empty text, only flags "Campo não numérico" and does not
    ''' cancel.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Dim Sql As String
        Dim rsEmpresa As ADODB.Recordset

        Try
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Pesquisando Empresas"
                Application.DoEvents()

                rsEmpresa = New ADODB.Recordset
                With rsEmpresa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT * FROM TAB_EMPR WHERE CD_EMPRESA = " & txt_Empresa.Text
                    .Open(Sql, , 2, 1)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código inválido")
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = rsEmpresa.Fields("no_Empresa").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "")
                    End If
                    .Close()
                    rsEmpresa = Nothing   'LIMPA DA MEMÓRIA AS VÁRIAVEIS CRIADAS
                End With
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Campo não numérico")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set before Centra_Pesquisa runs, so the value is in place when the company
    ''' search form opens.
    ''' </summary>
    Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "Pesquisa de Empresas")
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ComFocus(Me, txt_Filial, "Informe o Código da Filial", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' The Cd_Campo_Pesq key opens the branch search, the same way the button does.
    ''' </summary>
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' An empty field is flagged without cancelling. The lookup filters by
    ''' Variaveis.Codigo_Empresa, not by the text in txt_Empresa. A branch of another company is
    ''' therefore rejected with "Código inválido" and focus stays.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Dim Sql As String
        Dim rsFilial As ADODB.Recordset
        Try

            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Campo obrigatório")
                Return
            End If
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Pesquisando Filiais"
                Application.DoEvents()

                rsFilial = New ADODB.Recordset
                With rsFilial
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_FILIAL,NO_FILIAL FROM TAB_FILIA WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                    .Open(Sql, , 2, 1)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código inválido")
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = rsFilial.Fields("no_Filial").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "")
                    End If
                    .Close()
                    rsFilial = Nothing   'LIMPA DA MEMÓRIA AS VÁRIAVEIS CRIADAS
                End With
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Campo obrigatório")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' As with the company search, frm_Nome is set before Centra_Pesquisa opens the branch search
    ''' form.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "Pesquisa de Filiais")
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form when the Cd_Sair key is pressed without Shift. This is the path the keys
    ''' sent by btn_Sair_Click reach.
    ''' </summary>
    Private Sub frm_Importar_Mivorio_Tributario_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press on the form is passed to Enter_Tab.
    ''' </summary>
    Private Sub frm_Importar_Mivorio_Tributario_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the images and saved form settings, then fills company and branch from the global
    ''' codes. The labels are looked up only when the codes are numeric, and the branch label only
    ''' when the company code is numeric too. The dates come from the main form's period text, and
    ''' the connection choice is passed to Conexao_Mivorio_Tributario.
    ''' </summary>
    Private Sub frm_Importar_Mivorio_Tributario_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            txt_Empresa.Text = Codigo_Empresa
            txt_Filial.Text = Codigo_Filial
            If IsNumeric(txt_Empresa.Text) Then
                lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "no_Empresa", "TAB_EMPR", "CD_EMPRESA = " & txt_Empresa.Text)
                If IsNumeric(txt_Filial.Text) Then
                    lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "no_Filial", "TAB_FILIA", "CD_FILIAL = " & txt_Filial.Text & " " & "AND CD_EMPRESA = " & txt_Empresa.Text)
                End If
            End If
            ' Characters 1 to 10 of the period text become the initial date. Characters 11 to 13
            ' are skipped, and Mid takes the rest from position 14 as the final date.
            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
            txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

            cmb_Conexao.Text = "BANCO XML"
            Conexao_Mivorio_Tributario(cmb_Conexao.Text)
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Configurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Configurar.Click
        Dim Su_Editor As Process
        ' Process.Start opens the text file at the root of the current drive with the application
        ' the system associates with it.
        Su_Editor = Process.Start("\Config_Banco_Mivorio_Tributario.txt")
    End Sub

    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Images 7, 20 and 9 of the main form's shared image list go to the help, execute and
            ' exit buttons.
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the checked imports one after another in list order (0 accounts, 1 histories, 2
    ''' people), whatever order the boxes were checked in. Checked items past index 2 do nothing.
    ''' Each routine catches its own errors, so a failure in one does not stop the ones after it.
    ''' </summary>
    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        Try
            TreeView.Nodes.Clear()
            Dim i As Integer
            For i = 0 To ckd_Opcoes.Items.Count - 1
                If ckd_Opcoes.GetItemChecked(i) Then
                    Select Case i 'Pega a posição do Item Marcado
                        Case 0
                            Integrar_Plano_Contas()
                        Case 1
                            Integrar_Historico_Ctb()
                        Case 2
                            Integrar_Pessoas()
                    End Select
                End If
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & " - Metodo: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
