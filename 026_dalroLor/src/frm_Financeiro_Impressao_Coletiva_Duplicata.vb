Public Class frm_Financeiro_Impressao_Coletiva_Duplicata
    ''' <summary>
    ''' Recordset handed to Procedures.Get_Permissao_Usuario during Load; Get_Permissao_User_OLD
    ''' opens it directly with its own permission query.
    ''' </summary>
    Dim TbPermissoes          As New ADODB.Recordset
    ''' <summary>
    ''' Holds one table, named after the temporary installments table, that Carrega_Grid clears and
    ''' fills again on each reload.
    ''' </summary>
    Dim Ds_Pedidos            As New DataSet
    ''' <summary>
    ''' One binding source feeds both nav_Bar and dgv_Titulos, so moving through either keeps the
    ''' other on the same row.
    ''' </summary>
    Dim Bs_Pedidos            As New BindingSource
    ''' <summary>
    ''' Carrega_Grid replaces this with a new adapter on every load; Relatorio builds its command
    ''' builder over whichever adapter was created last.
    ''' </summary>
    Dim Dt_Adapter            As OleDb.OleDbDataAdapter
    Dim Ds_Tabela             As DataTable
    Dim Linha_Atual           As Integer
    ''' <summary>
    ''' Starts False and is read from the system configuration table at the end of Load. When True,
    ''' the Carteira and Forma de Pagamento boxes validate through the query text returned by
    ''' ValidarFiliaisCarteira and ValidarFiliaisFormaPagamento instead of the plain lookups on the
    ''' active-record tables.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Sets the button icons by index from the main form's shared image list, so the images follow
    ''' that list's order: if img_Menus is reordered, these buttons show different icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)

        Catch ex As Exception
            ' Each handler in this form follows the same pattern: the exception message and the
            ' running method's name, plus this form's name, go to Procedures.Trata_Erros, and the
            ' method stops at the point of failure.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the permission row for this form and the current user. When insert, delete and change
    ''' are all denied, it adds a read-only suffix to the window title. If the query returns no row,
    ''' reading Fields fails and the error goes to Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The row is matched on Me.Name, so the permission entry is tied to the form's
                ' Name property rather than to its caption.
                Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)
                SQL = String.Empty

                ' Only the row the recordset opened on is checked; all three flags must be False
                ' for the suffix to be added.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Dados dos Títulos."
            Application.DoEvents()

            Dim Sql As String = ""

            Call Procedures.Loading_Inicia(False)

            ' Clear empties the rows but keeps the table and its columns. Fill then adds rows to
            ' that same table, so without this step a reload would add the new rows after the old
            ' ones instead of replacing them.
            Ds_Pedidos.Clear()

            Sql = "SELECT * FROM DBO.TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")"

            ' The OleDb adapter is built from the ADODB connection's connection string, so it
            ' opens its own connection to the same database. Fill opens and closes that connection
            ' by itself.
            Dt_Adapter = New OleDb.OleDbDataAdapter(Sql, ConexaoBd.CnBanco.ConnectionString)
            ' The DataSet table name given here must match the name used for DataMember below and
            ' the table index read by Relatorio.
            Dt_Adapter.Fill(Ds_Pedidos, "DBO.TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")

            Bs_Pedidos.DataSource = Ds_Pedidos
            ' With DataMember set to the table name, the binding source exposes the rows of that
            ' table rather than the DataSet's list of tables.
            Bs_Pedidos.DataMember = Ds_Pedidos.Tables("DBO.TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").TableName

            nav_Bar.BindingSource = Bs_Pedidos
            dgv_Titulos.DataSource = Bs_Pedidos

            Call Procedures.Loading_Fim(False)
            Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the search. It removes this user's previous results, builds a WHERE clause from the
    ''' filter boxes, copies the matching view rows into the temporary table with this user's code,
    ''' and reloads the grid.
    ''' </summary>
    Private Sub Localizar()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only rows with this user's CD_USUARIO are removed, so other users' searches in the
            ' same table are left alone. Doing this first means a new search never mixes with the
            ' previous one.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Títulos."
            Application.DoEvents()

            Dim Sql As String = ""
            Sql = ""
            ' The base clause keeps only installments with a launch code and a positive value.
            ' Every filter below is added after it with AND, so each box that is filled narrows
            ' the result further.
            Sql = "(CD_LANCAMENTO > 0) AND (VL_PARCELA > 0)"

            ' A date filter needs the final date. The initial date is optional and only adds a
            ' lower bound. Both are written as yyyy-MM-dd text, so the SQL does not depend on how
            ' the machine shows dates.
            If IsDate(txt_DtFinal_Emissao.Text) Then
                If IsDate(txt_DtInicial_Emissao.Text) Then Sql = Sql & " AND (DT_EMISSAO >= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102))"
                Sql = Sql & " AND (DT_EMISSAO <= CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' The value range is applied only when the final value is above zero, so two zero
            ' boxes mean no value filter. CDbl reads the formatted text, and the Double is turned
            ' back into text with the machine's decimal separator. On a comma-decimal machine
            ' 1.234,50 becomes the Double 1234.5, then the text 1234,5, and the Replace turns it
            ' into 1234.5 for SQL.
            If CDbl(txt_VlFinal.Text) > 0 Then
                Sql = Sql & " AND (VL_PARCELA BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
            End If

            ' As with dates, the final document number switches the filter on and the initial one
            ' only adds a lower bound. CDec makes each value a plain number before it is joined
            ' into the SQL.
            If Trim(txt_NrDocumento_Final.Text) <> "" Then
                If Trim(txt_NrDocumento_Inicial.Text) <> "" Then Sql = Sql & " AND (NR_DOCUMENTO >= " & CDec(txt_NrDocumento_Inicial.Text) & ")"
                Sql = Sql & " AND (NR_DOCUMENTO <= " & CDec(txt_NrDocumento_Final.Text) & ")"
            End If

            ' The branch box takes one code or several codes separated by semicolons. The
            ' semicolons are removed only for the IsNumeric test. In the SQL each semicolon
            ' becomes an OR, so 1;3 gives (CD_FILIAL = 1 OR CD_FILIAL = 3). The outer parentheses
            ' keep the OR inside the AND chain.
            If IsNumeric(Replace(txt_Filial.Text, ";", "")) Then
                Sql = Sql & " AND (CD_FILIAL = " & Replace(txt_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If

            ' The client list works the same way as the branch list: 10;20 gives (CD_CLIENTE = 10
            ' OR CD_CLIENTE = 20).
            If IsNumeric(Replace(txt_Entidade.Text, ";", "")) Then
                Sql = Sql & " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
            End If

            ' Here IsNumeric tests the text as typed, so any text with a semicolon fails and this
            ' filter is skipped completely. Only a single code reaches the SQL, and the Replace
            ' changes nothing for it. The same holds for the installment carteira and payment
            ' method filters below. This box filters on the header carteira column,
            ' CD_CARTEIRA_CABECALHO.
            If IsNumeric(txt_Carteira.Text) Then
                Sql = Sql & " AND (CD_CARTEIRA_CABECALHO = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA_CABECALHO = ") & ")"
            End If

            ' This box filters on the installment's own carteira, CD_CARTEIRA, unlike the header
            ' carteira box above.
            If IsNumeric(txt_Carteira_Parcela.Text) Then
                Sql = Sql & " AND (CD_CARTEIRA = " & Replace(txt_Carteira_Parcela.Text, ";", " OR CD_CARTEIRA = ") & ")"
            End If

            If IsNumeric(txt_FrPagto.Text) Then
                Sql = Sql & " AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            Call Procedures.Loading_Inicia(False)

            ' INSERT ... SELECT copies every matching view row in one statement. The literal
            ' Codigo_Usuario stamps each copied row as belonging to this user, and Carrega_Grid,
            ' the X_GERAR updates and Gera_Parcelas_Duplicata all filter on that code.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO, NR_PARCELA,     CD_USUARIO,         CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, VL_PARCELA, CD_FILIAL, DT_EMISSAO, NR_DOCUMENTO, CD_CLIENTE, DS_CLIENTE, DT_VENCIMENTO)" &
                                      "SELECT                                                    CD_LANCAMENTO, NR_PARCELA, " & Codigo_Usuario & ", CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, VL_PARCELA, CD_FILIAL, DT_EMISSAO, NR_DOCUMENTO, CD_CLIENTE, DS_CLIENTE, DT_VENCIMENTO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE (" & Sql & ")")

            Call Procedures.Loading_Fim(False)
            Dim SQL_Lancamentos As String = String.Empty
            Sql = String.Empty

            ' The grid is reloaded only after the insert has finished, so it shows exactly the
            ' rows this search produced.
            Call Carrega_Grid()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up grid columns by name while the form is still loading, before any data is bound.
    ''' These columns must therefore already exist in the grid; if one is missing, the lookup throws
    ''' and the remaining alignments are skipped.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Titulos.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DS_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Titulos.Columns("VL_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With automatic generation off, binding the table later shows only the grid's own
            ' columns and does not add a column for every field in the temporary table.
            dgv_Titulos.AutoGenerateColumns = False


        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Makes sure both value boxes hold numbers: text that is not numeric becomes 0. Both are then
    ''' rewritten with the Standard named format (grouped thousands, two decimals). The search and
    ''' the final-value check both run CDbl on these boxes and depend on this step.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0

            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Form-level shortcuts, used only when Shift is not held. The search and exit buttons send the
    ''' same keys through SendKeys, so these actions always go through this handler.
    ''' </summary>
    Private Sub frm_Financeiro_Impressao_Coletiva_Duplicata_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If (e.KeyCode = Cd_Pesquisar) And (e.Shift = 0) Then
                e.Handled = False
                Call Localizar()
            End If

            If (e.KeyCode = Cd_InfoTab) And (e.Shift = 0) Then
                e.Handled = False
                ' Shows information about the temporary installments table for this form and
                ' returns at once without checking the exit key.
                Call Procedures.Informacao_Tabelas(Me, "TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")
                Exit Sub
            End If

            If (e.KeyCode = Cd_Sair) And (e.Shift = 0) Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Impressao_Coletiva_Duplicata_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Procedures.Enter_Tab together with the
            ' form.
            Call Procedures.Enter_Tab(Me, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The configuration flag is read last. If any earlier step throws, the catch skips the rest of
    ''' Load and validarFiliaisCarteiraPagamento stays False.
    ''' </summary>
    Private Sub frm_Financeiro_Impressao_Coletiva_Duplicata_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try
            Linha_Atual = 999

            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)

            Call Procedures.Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()
            Call Carrega_Imagens()

            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            ' Reads X_VALIDAR_CLIENTES_FILIAL from the system configuration table as a Boolean and
            ' stores it for the Carteira and Forma de Pagamento validations.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Like the other filter boxes, this one calls ComFocus when it gets focus and SemFocus when it
    ''' loses it, passing the box and, on entry, the hint text.
    ''' </summary>
    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call Procedures.ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call Procedures.SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is replaced by the character code NumerosP returns. The branch,
        ' client and document boxes use NumerosP, the carteira, payment method and date boxes use
        ' Numeros, and the value boxes use NumerosD.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same branch lookup as the button next to the box.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Text equal to txt_DescCampo is left alone. A single numeric code is looked up; if it is not
    ''' found, the box shows an error and e.Cancel keeps focus there. Blank or non-numeric text,
    ''' such as a list like 1;3, clears the label and the error without a lookup, so multi-code
    ''' lists reach Localizar unchecked.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbBusca As New ADODB.Recordset
                Dim Sql As String
                With TbBusca
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The branch must belong to the current company (Codigo_Empresa), so a code
                    ' from another company counts as not found.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbBusca, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label shows the DS_FILIAL of the row the recordset opened on.
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                TbBusca = Nothing
            Else
                lbl_Filial.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is set to this form's name before the lookup form opens, so the value is
            ' already in place while the lookup runs.
            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        Call Procedures.ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call Procedures.SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' The client box takes the same NumerosP filtering as the branch box, so it accepts the
        ' same kinds of code lists.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the branch validation but with no company filter. After a successful lookup it
    ''' also calls ExibirMensagemObservacaoEntidade with the code, so the client's observation
    ''' appears as soon as a valid code is confirmed.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim TbBusca As New ADODB.Recordset
                Dim Sql As String
                With TbBusca
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbBusca, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                        ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
                    End If

                    .Close()
                End With

                TbBusca = Nothing
            Else
                lbl_Entidade.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            ' The lookup for clients runs through the frm_PesqEntidades form with the frm_Clientes
            ' key.
            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            ' The observation is shown only when SelecionouRegistroPesquisa is set after the
            ' lookup closes, and it uses whatever text txt_Entidade holds at that moment.
            If SelecionouRegistroPesquisa Then
                ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.GotFocus
        Try
            Call Procedures.ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlInicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlInicial.LostFocus
        Try
            Call Procedures.SemFocus(Me, txt_VlInicial, 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD also receives the text of the active control, which is this box while it is
        ' being typed in, so the allowed characters can depend on what the box already holds.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Leaving the initial value copies it into the final value before both are formatted. Entering
    ''' 100 therefore makes both boxes 100 in Standard format, a one-value range, until the final
    ''' box is changed.
    ''' </summary>
    Private Sub txt_VlInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            txt_VlFinal.Text = txt_VlInicial.Text

            Call Formata_Campos()
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.GotFocus
        Try
            Call Procedures.ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.LostFocus
        Try
            Call Procedures.SemFocus(Me, txt_VlFinal, 1)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            Call Formata_Campos()

            ' Both boxes are numeric after Formata_Campos, so CDbl does not fail here. A final
            ' value below the initial one only shows the error icon: e.Cancel is not set, focus
            ' can leave, and a search with that range is still built.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the form settings again once the form is on screen, then formats the value boxes, so
    ''' they start as formatted zeros and the first search can run CDbl on them.
    ''' </summary>
    Private Sub frm_Financeiro_Impressao_Coletiva_Duplicata_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Call Procedures.Carrega_Configuracoes_Formulario(Me)
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Sends the name of the Cd_Pesquisar key, so the click runs Localizar through the
            ' form's KeyDown handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            ' Type_Cast(Me) runs first and Formata_Campos after it, so the value boxes end up as
            ' formatted numbers, and zero when they were left without a number.
            Call Type_Cast(Me)
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        Call Procedures.ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call Procedures.SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Numeros filters this box, unlike the NumerosP used in the branch and client boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The query depends on the configuration flag. With it on, the query text comes from
    ''' ValidarFiliaisCarteira for the code converted with CInt; with it off, only an active
    ''' carteira (X_ATIVO = 1) matches. Either query must return a DS_CARTEIRA column, because the
    ''' label reads it by that name.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim TbBusca As New ADODB.Recordset
                Dim Sql As String
                With TbBusca
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If validarFiliaisCarteiraPagamento Then
                        Sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                    Else
                        Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND X_ATIVO = 1"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbBusca, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbBusca = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            ' frm_Nome gets a _Carteira suffix because the two carteira boxes and the payment
            ' method box share frm_PesqPadrao, and the suffix tells these callers apart.
            frm_Nome = Me.Name & "_Carteira"
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills TMP_DUPLICATA for the report. It clears this user's rows, then inserts one row from
    ''' the duplicata view for each ticked installment in the temporary table.
    ''' </summary>
    Private Sub Gera_Parcelas_Duplicata()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Rows from an earlier print are removed first, so the report shows only the
            ' installments ticked now.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_DUPLICATA WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()

            Dim SQL As String
            Call Procedures.Loading_Inicia(False)

            Dim TbPesquisa As New ADODB.Recordset
            With TbPesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Only rows with X_GERAR = 1 are read; Relatorio has just written every grid row's
                ' tick back to this table.
                SQL = "SELECT * FROM DBO.TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE (CD_USUARIO = " & Codigo_Usuario & ") AND (X_GERAR = 1)"

                Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbPesquisa, SQL)

                SQL = String.Empty
                ' MoveFirst on an empty recordset raises an error, so the loop runs only when
                ' there are rows.
                If .RecordCount > 0 Then
                    .MoveFirst()
                    While Not .EOF
                        ' Each insert pairs the columns by position, not by name. NR_DOCUMENTO in
                        ' the SELECT fills NR_CUPOMFISCAL, and DS_LOGOMARCA fills IM_LOGOMARCA, so
                        ' both lists must change together. The value in words comes from
                        ' NumeroToExtenso on the temporary row's VL_PARCELA, is placed as a quoted
                        ' text literal, and the view row is chosen by launch code and installment
                        ' number.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_DUPLICATA (CD_LANCAMENTO, NR_PARCELA,     CD_USUARIO,         DS_REGIAO, CD_CIDADE_COBRANCA, DS_CIDADE_COBRANCA, DS_UF_COBRANCA, DS_ENDERECO_COBRANCA, DS_BAIRRO_COBRANCA, DS_LETRA_COBRANCA, NR_CEP_COBRANCA, NR_CAIXAPOSTAL_COBRANCA, NR_NUMERO_COBRANCA, DS_COMPLEMENTO_COBRANCA, VL_PARCELA, DS_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_NUMERO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, NR_CEP_FILIAL, NR_DOCUMENTO, DS_CARTEIRA, DS_CLIENTE, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, NR_NUMERO_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CEP_CLIENTE, DT_EMISSAO, CD_CLIENTE, NR_CUPOMFISCAL, NR_PARCELAS, DT_VENCIMENTO,      DS_PARCELA_EXTENSO,                                IM_LOGOMARCA, VL_SALDO)" &
                                                      "SELECT                         CD_LANCAMENTO, NR_PARCELA, " & Codigo_Usuario & ", DS_REGIAO, CD_CIDADE_COBRANCA, DS_CIDADE_COBRANCA, DS_UF_COBRANCA, DS_ENDERECO_COBRANCA, DS_BAIRRO_COBRANCA, DS_LETRA_COBRANCA, NR_CEP_COBRANCA, NR_CAIXAPOSTAL_COBRANCA, NR_NUMERO_COBRANCA, DS_COMPLEMENTO_COBRANCA, VL_PARCELA, DS_FILIAL, DS_ENDERECO_FILIAL, DS_BAIRRO_FILIAL, NR_NUMERO_FILIAL, NR_CPFCNPJ_FILIAL, NR_IE_FILIAL, NR_DDD_FILIAL, NR_TELEFONE_FILIAL, DS_CIDADE_FILIAL, DS_UF_FILIAL, NR_CEP_FILIAL, NR_DOCUMENTO, DS_CARTEIRA, DS_CLIENTE, DS_ENDERECO_CLIENTE, DS_BAIRRO_CLIENTE, NR_NUMERO_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, NR_DDD_CLIENTE, NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CEP_CLIENTE, DT_EMISSAO, CD_CLIENTE, NR_DOCUMENTO,   NR_PARCELAS, DT_VENCIMENTO, '" & NumeroToExtenso(CDec(.Fields("VL_PARCELA").Value)) & "', DS_LOGOMARCA, VL_SALDO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_DUPLICATA WHERE (CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value & ") AND (NR_PARCELA = " & .Fields("NR_PARCELA").Value & ")")
                        .MoveNext()
                    End While
                End If

                ' The recordset is closed only after the last insert, since the loop reads fields
                ' from its current row to build each statement.
                .Close()
            End With
            TbPesquisa = Nothing

            Call Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Pending grid edits are committed, every row's tick is written to the
    ''' temporary table, the ticks are counted, TMP_DUPLICATA is built, and only then is the report
    ''' set up and opened.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' An empty grid ends the method before the report formula is reset or anything is
            ' written.
            If dgv_Titulos.RowCount <= 0 Then Exit Sub
            Dim Si_Linha As Integer = 0

            Ds_Formula_Relatorio = ""

            frm_Principal.st_Status.Text = "Aguarde... Validando Duplicatas."
            Application.DoEvents()
            Call Procedures.Loading_Inicia(False)

            ' EndEdit commits a checkbox that is still being edited, so the X_GERAR cell values
            ' read below match what the user sees.
            dgv_Titulos.EndEdit()

            Dim MrBuilder As New OleDb.OleDbCommandBuilder(Dt_Adapter)
            Dim Dt_Update As DataTable = Ds_Pedidos.Tables(0).GetChanges

            ' One UPDATE per grid row writes the row's tick, keyed by launch code, installment
            ' number and user. Convert.ToInt32 turns True into 1 and False into 0; a DBNull cell
            ' makes it throw, and the whole print stops in the catch.
            For Si_Linha = 0 To dgv_Titulos.RowCount - 1
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET X_GERAR = " & Convert.ToInt32(dgv_Titulos.Rows(Si_Linha).Cells("X_GERAR").Value) & " WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(Si_Linha).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(Si_Linha).Cells("NR_PARCELA").Value & " AND CD_USUARIO = " & Codigo_Usuario)
            Next

            ' The count is taken from the database after the updates. Fewer than one ticked row
            ' shows a message, stops the loading indicator and ends the method before
            ' TMP_DUPLICATA is touched.
            If Busca_Count("TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "X_GERAR = 1 AND CD_USUARIO = " & Codigo_Usuario) < 1 Then
                MsgBox("Não Existem Dados a Serem Listados." & vbCr & _
                       "Verifique seus critérios de pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Loading_Fim(False)
                Exit Sub
            End If

            ' The loading indicator is stopped here because Gera_Parcelas_Duplicata starts its
            ' own.
            Call Procedures.Loading_Fim(False)
            Call Gera_Parcelas_Duplicata()

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print settings form is shown before the report formula is set and the report is
            ' opened.
            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The selection formula limits the report to this user's rows in TMP_DUPLICATA, the
            ' rows Gera_Parcelas_Duplicata has just written.
            Ds_Formula_Relatorio = "{TMP_DUPLICATA.CD_USUARIO} = " & Codigo_Usuario

            Call Procedures.Centra_Relatorio("rel_Duplicata.lay", "DUPLICATA.", "Duplicata", Nothing, "", 0)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the Cd_Sair key so closing goes through the same KeyDown path as the keyboard
            ' shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Marcando Todos os Pedidos."
            Application.DoEvents()

            ' All of this user's temporary rows are ticked directly in the database, not only the
            ' rows on screen. The grid is reloaded afterwards because its DataSet does not see
            ' changes made through the ADODB connection.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET X_GERAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)
            Call Carrega_Grid()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Pedidos."
            Application.DoEvents()

            ' Same as ticking all, but sets X_GERAR to 0, then reloads the grid to show the
            ' cleared ticks.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET X_GERAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)
            Call Carrega_Grid()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicial_Emissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial_Emissao.GotFocus
        Call Procedures.ComFocus(Me, txt_DtInicial_Emissao, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_Emissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial_Emissao.LostFocus
        Call Procedures.SemFocus(Me, txt_DtInicial_Emissao, 1)
    End Sub

    Private Sub txt_DtInicial_Emissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial_Emissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A filled initial date must pass Format_Data, or e.Cancel keeps focus in the box. A valid
    ''' date is copied into the final date, giving a one-day range until the final date is changed.
    ''' Clearing the initial date also clears the final date, which turns the date filter off in
    ''' Localizar.
    ''' </summary>
    Private Sub txt_DtInicial_Emissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial_Emissao.Validating
        Try
            If Trim(txt_DtInicial_Emissao.Text) <> "" Then
                If Not Format_Data(txt_DtInicial_Emissao, txt_DtInicial_Emissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
                End If
            Else
                txt_DtFinal_Emissao.Text = ""
            End If

            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_Emissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal_Emissao.GotFocus
        Call Procedures.ComFocus(Me, txt_DtFinal_Emissao, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtFinal_Emissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal_Emissao.LostFocus
        Call Procedures.SemFocus(Me, txt_DtFinal_Emissao, 1)
    End Sub

    Private Sub txt_DtFinal_Emissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal_Emissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A filled final date must pass Format_Data and is then compared with the initial date. An
    ''' earlier final date only gets the error icon and focus may still leave. Blank text is never a
    ''' date, so a cleared final box always takes the initial date again.
    ''' </summary>
    Private Sub txt_DtFinal_Emissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal_Emissao.Validating
        Try
            If Trim(txt_DtFinal_Emissao.Text) <> "" Then
                If Not Format_Data(txt_DtFinal_Emissao, txt_DtFinal_Emissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    If CDate(txt_DtFinal_Emissao.Text) < CDate(txt_DtInicial_Emissao.Text) Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                If Not IsDate(txt_DtFinal_Emissao.Text) Then
                    txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
                End If
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Try
            ' The Executar button runs the whole print sequence in Relatorio.
            Call Relatorio()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        Call Procedures.ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Call Procedures.SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the carteira validation. With the configuration flag on, the query text comes
    ''' from ValidarFiliaisFormaPagamento; with it off, only an active payment method matches.
    ''' Either query must return DS_FORMA_PAGAMENTO for the label.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim TbBusca As New ADODB.Recordset
                Dim Sql As String
                With TbBusca
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If validarFiliaisCarteiraPagamento Then
                        Sql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                    Else
                        Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbBusca, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbBusca = Nothing
            Else
                lbl_FrPagto.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            ' The _FrPagto suffix separates this call to frm_PesqPadrao from the two carteira
            ' lookups.
            frm_Nome = Me.Name & "_FrPagto"
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_Parcela_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira_Parcela.GotFocus
        Call Procedures.ComFocus(Me, txt_Carteira_Parcela, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_Parcela_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira_Parcela.LostFocus
        Call Procedures.SemFocus(Me, txt_Carteira_Parcela, 1)
    End Sub

    Private Sub txt_Carteira_Parcela_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira_Parcela.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_Parcela_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira_Parcela.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Parcela_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the header carteira box, this lookup ignores the configuration flag and has no
    ''' X_ATIVO condition, so an inactive carteira is accepted here.
    ''' </summary>
    Private Sub txt_Carteira_Parcela_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira_Parcela.Validating
        Try
            If txt_Carteira_Parcela.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Carteira_Parcela.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim TbBusca As New ADODB.Recordset
                Dim Sql As String
                With TbBusca
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira_Parcela.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbBusca, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Parcela, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Carteira_Parcela.Text = .Fields("DS_CARTEIRA").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Parcela, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                TbBusca = Nothing
            Else
                lbl_Carteira_Parcela.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira_Parcela, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Parcela_Click(sender As Object, e As EventArgs) Handles btn_Carteira_Parcela.Click
        Try
            ' The _Carteira_Parcela suffix separates this call from the header carteira lookup,
            ' which uses the same frm_PesqPadrao form and the same frm_Carteira key.
            frm_Nome = Me.Name & "_Carteira_Parcela"
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call Procedures.ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call Procedures.SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub

    ''' <summary>
    ''' The initial document number is always copied into the final one, even when blank. Entering
    ''' 500 gives the range 500 to 500 until the final box is edited.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Call Procedures.ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Call Procedures.SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

    ''' <summary>
    ''' A blank final number takes the initial number. If both are blank, the document filter stays
    ''' off, because Localizar needs the final number to add it.
    ''' </summary>
    Private Sub txt_NrDocumento_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Final.Validating
        Try
            If Trim(txt_NrDocumento_Final.Text) = "" Then
                txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only clicks in the X_GERAR column do anything. EndEdit commits the toggled checkbox first,
    ''' so the value written is the new one. The update uses CurrentRow, the row just clicked, and
    ''' is keyed by launch code, installment number and user.
    ''' </summary>
    Private Sub dgv_Titulos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Titulos.CellContentClick
        Try
            If dgv_Titulos.Columns(e.ColumnIndex).Name = "X_GERAR" Then
                dgv_Titulos.EndEdit()
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET X_GERAR = " & Convert.ToInt32(dgv_Titulos.CurrentRow.Cells("X_GERAR").Value) & " WHERE CD_LANCAMENTO = " & dgv_Titulos.CurrentRow.Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.CurrentRow.Cells("NR_PARCELA").Value & " AND CD_USUARIO = " & Codigo_Usuario)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
