' Lets the user filter orders by date, value range, branch, entity, payment codes, salesperson,
' status, order number range, load and city, then lists the matching rows of SEL_PEDIDOS in a
' grid. The search runs through the form's KeyDown handler: the search button sends the search
' key, and that handler calls Carrega_Grid. Carrega_Grid builds one WHERE clause from every filled
' filter box and binds the result to the grid through Ds_Pedidos and Bs_Pedidos. The branch and
' entity boxes are checked against the database as they are left. Formata_Campos keeps both value
' boxes numeric, which Carrega_Grid relies on when it reads them with CDbl.
Partial Public Class frm_Pedidos_Impressao_Coletiva
    Inherits Form

#Region "Variaveis Globais"


#End Region

    ''' <summary>
    ''' Builds the filter as a base condition followed by one " AND (...)" clause for each filled
    ''' filter box, so all chosen filters must hold together. Empty or non-numeric boxes add
    ''' nothing, and the whole clause is later wrapped in parentheses after WHERE.
    ''' </summary>
    Private Sub Carrega_Grid()

        Try

            ' The status text is set and DoEvents runs so the label repaints before the blocking
            ' database work starts.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Pedidos."
            Application.DoEvents()

            Dim Sql As String = ""
            Dim vcsqlWhere As String = ""

            'Carrega Grid --------------------------------------------------------------------------------------------------------------
            vcsqlWhere = "(CD_PEDIDO > 0) AND (VL_TOTAL > 0)"

            'Data de: Emissao
            If IsDate(txt_DtFinal_Emissao.Text) = True Then
                ' This filter is added only when the final date parses. A blank or invalid initial
                ' date leaves the range open at the start. Both dates are written as yyyy-MM-dd so
                ' the text does not depend on the Windows regional settings. BETWEEN includes both
                ' ends.
                If IsDate(txt_DtInicial_Emissao.Text) = True Then
                    vcsqlWhere = vcsqlWhere & " AND (DT_EMISSAO BETWEEN " &
                    "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102) AND " &
                    "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"
                Else
                    vcsqlWhere = vcsqlWhere & " AND (DT_EMISSAO <= " &
                    "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"
                End If
            End If

            'Faixa de Valor
            If CDbl(txt_VlFinal.Text) > 0 Then
                ' This range is used only when the final value is above zero. CDbl reads the box
                ' under the current culture, and the Double turned back into text takes that
                ' culture's decimal separator, so Replace swaps a comma for the dot SQL expects:
                ' with a comma culture, 1234,5 becomes 1234.5 in the query.
                vcsqlWhere = vcsqlWhere & " AND (VL_TOTAL BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " &
                Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
            End If

            'Filial
            If IsNumeric(txt_Filial.Text) = True Then
                ' IsNumeric keeps blank or non-numeric text out of the clause. Numeric text is
                ' appended exactly as typed.
                vcsqlWhere = vcsqlWhere & " AND (CD_FILIAL = " & txt_Filial.Text & ")"
            End If

            'Entidade
            If IsNumeric(txt_Entidade.Text) = True Then
                vcsqlWhere = vcsqlWhere & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If

            'Carteira de Pagamento
            If IsNumeric(txt_Carteira.Text) = True Then
                vcsqlWhere = vcsqlWhere & " AND (CD_CARTEIRA = " & txt_Carteira.Text & ")"
            End If

            'Forma de Pagamento
            If IsNumeric(txt_FrPagto.Text) = True Then
                vcsqlWhere = vcsqlWhere & " AND (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")"
            End If

            'Vendedor
            If IsNumeric(txt_Vendedor.Text) = True Then
                vcsqlWhere = vcsqlWhere & " AND (CD_VENDEDOR = " & txt_Vendedor.Text & ")"
            End If

            'Status
            If IsNumeric(txt_Status.Text) = True Then
                vcsqlWhere = vcsqlWhere & " AND (CD_STATUS = " & txt_Status.Text & ")"
            End If

            'Documento de
            If Trim(txt_NrDocumento_Final.Text) <> "" Then
                ' This range is applied whenever the final number box holds any text. Val reads
                ' leading digits and gives 0 for blank text, so a blank start with a final of 150
                ' gives BETWEEN 0 AND 150, and "12abc" reads as 12.
                vcsqlWhere = vcsqlWhere & " AND (CD_PEDIDO BETWEEN " & CLng(Val(txt_NrDocumento_Inicial.Text)) & " AND " &
                CLng(Val(txt_NrDocumento_Final.Text)) & ")"
            End If

            'Carga
            If IsNumeric(txt_Carga.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carga - Pedidos."
                Application.DoEvents()

                ' Both variables point at the same recordset: Buca_Dados is passed to
                ' Abrir_RecordSet, and BD is used for reading.
                Dim Buca_Dados As New ADODB.Recordset
                Dim BD As ADODB.Recordset = Buca_Dados

                BD.ActiveConnection = CnBanco
                ' A client-side cursor makes ADO report a real RecordCount, which the check below
                ' depends on.
                BD.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Reads the launch codes linked to the typed load, limited to origin 2 and status
                ' 1.
                Sql = "SELECT CD_LANCAMENTO " &
                      "FROM DBO.SEL_CARGAS_NOTAS_FISCAIS " &
                      "WHERE CD_ORIGEM = 2 AND CD_STATUS = 1 AND CD_CARGA = " & txt_Carga.Text

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Buca_Dados, Sql)
                Sql = String.Empty

                If BD.RecordCount > 0 Then

                    Dim Sql_Carga As String = ""

                    Do While Not BD.EOF

                        frm_Principal.st_Status.Text = "Aguarde... Gerado Filtro da Carga."
                        Application.DoEvents()

                        If Trim(Sql_Carga) = "" Then
                            ' The first code opens the parenthesis and later codes are joined with
                            ' OR. Codes 10 and 11 give " AND (CD_PEDIDO = 10 OR CD_PEDIDO = 11",
                            ' and the closing parenthesis comes after the loop. Without it the OR
                            ' would escape the AND clauses before it.
                            Sql_Carga = " AND (CD_PEDIDO = " & BD.Fields("CD_LANCAMENTO").Value
                        Else
                            Sql_Carga = Sql_Carga & " OR CD_PEDIDO = " & BD.Fields("CD_LANCAMENTO").Value
                        End If

                        BD.MoveNext()

                    Loop

                    Sql_Carga = Sql_Carga & ")"

                    ' A load with no matching rows never reaches this line; the Else below then
                    ' adds a filter that matches no order.
                    vcsqlWhere = vcsqlWhere & Sql_Carga

                Else

                    ' Keeps the load filter in force, so an empty load shows an empty grid rather
                    ' than dropping the filter and listing every order.
                    vcsqlWhere = vcsqlWhere & " AND (1 = 0)"

                End If

                ' The recordset is closed and both references are cleared before the main query
                ' runs.
                BD.Close()
                Buca_Dados = Nothing
                BD = Nothing

            End If

            'Cidade
            If Trim(txt_Cidade.Text) <> "" Then
                ' Accepts several city codes separated by semicolons, each read with Val and
                ' joined with OR inside one parenthesis. "5;12" becomes (CD_CIDADE_ENTIDADE = 5 OR
                ' CD_CIDADE_ENTIDADE = 12). A non-numeric or empty piece, as after a trailing
                ' semicolon, becomes 0.
                vcsqlWhere = vcsqlWhere & " AND (CD_CIDADE_ENTIDADE = " & String.Join(" OR CD_CIDADE_ENTIDADE = ", txt_Cidade.Text.Split(";"c).Select(Function(Codigo) CLng(Val(Codigo)).ToString())) & ")"
            End If

            Loading_Inicia(False)

            ' Rows of the previous search are removed before the new fill, so results do not pile
            ' up across searches.
            Ds_Pedidos.Clear()

            Sql = "SELECT * FROM DBO.SEL_PEDIDOS WHERE (" & vcsqlWhere & ")"

            ' The table name given here is the one looked up by name on the DataMember line below,
            ' so the two must match.
            Set_Data_Pesquisa(Sql, Ds_Pedidos, "DBO.SEL_PEDIDOS", 0)

            ' The grid and the navigator share one BindingSource, so moving with the navigator
            ' moves the grid's current row.
            Bs_Pedidos.DataSource = Ds_Pedidos
            Bs_Pedidos.DataMember = Ds_Pedidos.Tables("DBO.SEL_PEDIDOS").TableName
            nav_Bar.BindingSource = Bs_Pedidos
            dgv_Pedidos.DataSource = Bs_Pedidos

            Loading_Fim(False)

            Sql = String.Empty
            vcsqlWhere = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure while building or running the query is reported with this method's name,
            ' and the form stays open.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Header cells are found by column name, so each of these names must exist in the grid's
    ''' columns; a missing one throws, and the error is reported.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Pedidos.Columns("CD_PEDIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("CD_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("CD_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("DS_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pedidos.Columns("DS_CIDADE_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pedidos.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With automatic columns off, binding the grid to SEL_PEDIDOS later adds no column for
            ' each field. Load calls this before any search binds the grid.
            dgv_Pedidos.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "Funções"

    ''' <summary>
    ''' Called from Shown, Limpar and both value validations. It sets a non-numeric value box to 0
    ''' and then applies the "Standard" named format, so later CDbl calls on these boxes get numeric
    ''' text.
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
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Teclas de Atalho"

    ''' <summary>
    ''' Each shortcut acts only when Shift is not held. Carrega_Grid runs only here, and the search
    ''' button reaches it by sending this key.
    ''' </summary>
    Private Sub frm_Pedidos_Impressao_Coletiva_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            'Pesquisa
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False

                Carrega_Grid()

            End If

            'Informações das Tabelas
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False
                ' Passes the table and view names behind this form to the shared table information
                ' routine.
                Informacao_Tabelas(Me, "TBL_PEDIDOS", "SEL_PEDIDOS")
                Exit Sub

            End If

            'Imprimir
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False
                Relatorio(1)
                Exit Sub

            End If

            'Sair do Formulário
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                Me.Close()
                Exit Sub

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Pedidos_Impressao_Coletiva_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Every key press on the form goes to the shared Enter_Tab routine.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Obj_Detalhes - Carga"

    ''' <summary>
    ''' Load sets up permissions, toolbar tips, header alignment, images and saved settings before
    ''' the user can search. Alinha_Header runs here so automatic columns are off before the grid is
    ''' first bound.
    ''' </summary>
    Private Sub frm_Pedidos_Impressao_Coletiva_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try

            Linha_Atual = 999
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, nav_Bar)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            ' Reads the setting once at load into validarFiliaisCarteiraPagamento. The two False
            ' arguments go to retornarValorConsulta as passed.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.GotFocus
        ' Shows the hint text for the branch box while it has focus.
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' NumerosP takes the typed character's code and returns a code, which replaces the typed
        ' character.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            ' The lookup key opens the same branch search as the button beside the box.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' A numeric code not found for the current company shows an error and cancels validation, so
    ''' focus stays in the box. A found code puts the branch name in lbl_Filial. Blank or
    ''' non-numeric text clears the label and the error and lets focus leave.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' Text equal to txt_DescCampo skips all checks.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim Buca_Dados As New ADODB.Recordset
                Dim BD As ADODB.Recordset = Buca_Dados
                Dim Sql As String

                BD.ActiveConnection = CnBanco
                BD.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS " &
                      "WHERE CD_FILIAL = " & txt_Filial.Text & " AND " &
                      "CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Buca_Dados, Sql)
                Sql = String.Empty

                If BD.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else

                    lbl_Filial.Text = BD.Fields("DS_FILIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                End If

                BD.Close()
                Buca_Dados = Nothing
                BD = Nothing

            Else

                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Filial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Filial.Click

        Try

            ' frm_Nome is set before Centra_Pesquisa opens the lookup.
            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Entidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the branch check: a missing entity code cancels validation, a found one
    ''' shows its name, and any other text clears the label.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Try

            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim Buca_Dados As New ADODB.Recordset
                Dim BD As ADODB.Recordset = Buca_Dados
                Dim Sql As String

                BD.ActiveConnection = CnBanco
                BD.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                      "WHERE CD_ENTIDADE = " & txt_Entidade.Text

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Buca_Dados, Sql)
                Sql = String.Empty

                If BD.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else

                    lbl_Entidade.Text = BD.Fields("DS_ENTIDADE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                End If

                BD.Close()
                Buca_Dados = Nothing
                BD = Nothing

            Else

                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles btn_Entidade.Click

        Try

            frm_Nome = Me.Name

            ' The entity lookup is opened with "frm_Clientes" as its second argument, after
            ' frm_Nome has been set.
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlInicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlInicial.GotFocus

        Try
            ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlInicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlInicial.LostFocus

        Try
            SemFocus(Me, txt_VlInicial, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD gets the key code and the active box's current text, so what it returns can
        ' depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating

        Try

            ' Copies the start value into the final value before formatting, so typing one value
            ' searches for exactly that total: 50 gives BETWEEN 50 AND 50. Any final value typed
            ' earlier is overwritten.
            txt_VlFinal.Text = txt_VlInicial.Text
            Formata_Campos()

            ' Both error icons are cleared because the copy above makes the range equal at both
            ' ends.
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlFinal_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlFinal.GotFocus

        Try
            ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlFinal_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlFinal.LostFocus

        Try
            SemFocus(Me, txt_VlFinal, 1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating

        Try

            ' Formatting runs before the comparison so both boxes hold numeric text for CDbl.
            Formata_Campos()

            ' With 100 as start and 50 as final, the error icon appears on the final box. e.Cancel
            ' is not set, so focus still moves on.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' After the form is shown, the settings are loaded again and both value boxes are formatted,
    ''' so a search started right away reads numbers from them.
    ''' </summary>
    Private Sub frm_Pedidos_Impressao_Coletiva_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Try

            Carrega_Configuracoes_Formulario(Me)
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            ' Sends the search key as a keystroke, with the key's name in braces as SendKeys
            ' expects, so the search runs through the form's KeyDown handler.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Limpar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Limpar.Click

        Try

            Type_Cast(Me)

            ' Formata_Campos runs after Type_Cast so the value boxes end up holding formatted
            ' numbers whatever Type_Cast leaves in them.
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Carteira_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' Shows the hint text for the payment portfolio box while it has focus.
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

End Class
