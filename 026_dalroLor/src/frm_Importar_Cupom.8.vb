Imports System.ComponentModel
Imports ADODB
Imports System.Data.OleDb

Partial Public Class frm_Importar_Cupom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves any pending X_GERAR edits, reloads the grid, shows the count and value of the flagged
    ''' coupons and then calls Vincular_NF.
    ''' </summary>
    Private Sub btn_Gerar_Arquivo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Gerar_Arquivo.Click

        Try

            Dim Existe As Boolean = False
            Dim Contador As Integer

            ' An empty coupon grid leaves the labels as they are and does not call Vincular_NF.
            If Me.dgv_Cupom.RowCount <= 0 Then Return

            ' Saving happens only when a cell edit is still open or the dataset has changes;
            ' EndEdit commits the open checkbox edit into the cell so the loop below reads it.
            If Me.dgv_Cupom.IsCurrentCellDirty = True Or Me.Ds_Titulos.HasChanges = True Then

                Me.dgv_Cupom.EndEdit()
                Dim Cb_Update As New OleDbCommandBuilder(Me.Dt_Adapter)
                Dim DsAux As DataTable = Me.Ds_Titulos.Tables(0).GetChanges

                ' Writes one UPDATE per grid row, keyed by CD_PDV and the current user, so every
                ' row's flag is rewritten whether or not it changed. Convert.ToInt32 turns True
                ' into 1 and False into 0.
                For Contador = 0 To Me.dgv_Cupom.RowCount - 1
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS SET X_GERAR = " & Convert.ToInt32(Me.dgv_Cupom.Rows(Contador).Cells("X_GERAR").Value) & " WHERE CD_PDV = " & Me.dgv_Cupom.Rows(Contador).Cells("CD_PDV").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                Next
            End If

            ' Reloads after saving so that Ds_Titulos, which Compute reads below, holds the stored
            ' flags.
            Carrega_Grid()

            ' Existe becomes True if any row is flagged; the loop has no early exit.
            For Contador = 0 To Me.dgv_Cupom.RowCount - 1
                If Me.dgv_Cupom.Rows(Contador).Cells("X_GERAR").Value = True Then
                    Existe = True
                End If
            Next

            ' Compute runs only when at least one row is flagged, because SUM over no matching
            ' rows returns DBNull, which CDbl cannot convert. Example: two flagged coupons of 10.5
            ' and 4.5 give lbl_VlGerar "15" and lbl_NrDocumentos "2".
            If Existe = True Then
                Me.lbl_VlGerar.Text = CDbl(Me.Ds_Titulos.Tables("DBO.TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS").Compute("SUM(VL_TOTAL_CUPOM)", "X_GERAR = 1"))
                Me.lbl_NrDocumentos.Text = CDbl(Me.Ds_Titulos.Tables("DBO.TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS").Compute("COUNT(CD_PDV)", "X_GERAR = 1"))
            Else
                ' This zero text uses a comma as the decimal separator.
                Me.lbl_VlGerar.Text = "0,00"
                Me.lbl_NrDocumentos.Text = "0"
            End If

            ' Sends a Tab keystroke to the active control so focus moves on, as if the user had
            ' pressed Tab.
            SendKeys.Send("{TAB}")

            ' Vincular_NF runs last, after the flags are stored and the totals are shown.
            Vincular_NF()

        Catch Excecao As Exception
            ' Every handler in this form reports errors the same way: the message plus the method
            ' name and form name are passed to Trata_Erros, and the exception does not propagate.
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Marks everything. When Nr_Grid_Selecionada is 0, all of the user's coupon rows are flagged
    ''' in the database and reloaded. When it is 1, only the X_IMPORTAR cells of the item grid
    ''' change, and nothing is written here. Any other value does nothing.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Todos.Click

        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            ' DoEvents lets the status text repaint before the UPDATE blocks the UI thread.
            Application.DoEvents()

            If Me.Nr_Grid_Selecionada = 0 Then

                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS SET X_GERAR = 1 WHERE CD_USUARIO = " & Codigo_Usuario)
                Carrega_Grid()

            ElseIf Me.Nr_Grid_Selecionada = 1 Then

                For Contador As Integer = 0 To Me.dgv_Cupom_Item.RowCount - 1
                    Me.dgv_Cupom_Item.Rows(Contador).Cells("X_IMPORTAR").Value = 1
                Next

            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of btn_Todos_Click: it clears X_GERAR in the database for grid 0 and sets X_IMPORTAR
    ''' to 0 in the cells for grid 1.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As System.Object, e As System.EventArgs) Handles btn_Nenhum.Click

        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            If Me.Nr_Grid_Selecionada = 0 Then

                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS SET X_GERAR = 0 WHERE CD_USUARIO = " & Codigo_Usuario)
                Carrega_Grid()

            ElseIf Me.Nr_Grid_Selecionada = 1 Then

                For Contador As Integer = 0 To Me.dgv_Cupom_Item.RowCount - 1
                    Me.dgv_Cupom_Item.Rows(Contador).Cells("X_IMPORTAR").Value = 0
                Next

            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "Carteiras"

    Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        ' The last ComFocus argument is 1 here and for the payment method field, but 0 for the
        ' salesperson and printer fields.
        Call ComFocus(Me, Me.txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, Me.txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown

        Try

            ' The search key gives the same result as clicking the lookup button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the portfolio code against the database and shows its description; a code with no
    ''' match cancels validation.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Try

            Dim Sql_Comando As String

            ' Text equal to txt_DescCampo is not validated.
            If Me.txt_Carteira.Text = txt_DescCampo Then Return

            ' Non-numeric text, including empty text, clears the label and the error icon and does
            ' not cancel, so the field can be left blank.
            If IsNumeric(Me.txt_Carteira.Text) = True Then

                Dim Rst_Consulta As New ADODB.Recordset

                With Rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount give the real row count, which the
                    ' test below relies on; server-side ADO cursors can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' When validarFiliaisCarteiraPagamento is set, ValidarFiliaisCarteira builds the
                ' query; otherwise the query matches only active portfolios by code.
                If Me.validarFiliaisCarteiraPagamento = True Then
                    Sql_Comando = ValidarFiliaisCarteira(Me.txt_Carteira.Text, False, False)
                Else
                    Sql_Comando = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                                  "WHERE CD_CARTEIRA = " & Me.txt_Carteira.Text & " " &
                                  "AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                     Me.Name, 0, Rst_Consulta, Sql_Comando)

                Sql_Comando = String.Empty

                If Rst_Consulta.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Nenhum Registro com este Código.",
                                       ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the field until a code that exists is typed or the
                    ' field is cleared.
                    e.Cancel = True
                Else
                    Me.lbl_Carteira.Text = Rst_Consulta.Fields("DS_CARTEIRA").Value
                    ' An empty message clears the error icon left by an earlier failed check.
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_Consulta.Close()
                Rst_Consulta = Nothing

            Else
                Me.lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Carteira_Click(sender As System.Object, e As System.EventArgs)

        Try

            ' frm_Nome is set to this form's name plus "_Carteira" before the shared search form
            ' opens.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Formas Pagamento"

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, Me.txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, Me.txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the portfolio check, against DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO, with
    ''' ValidarFiliaisFormaPagamento used when validarFiliaisCarteiraPagamento is set.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Try

            Dim Sql_Comando As String

            If Me.txt_FrPagto.Text = txt_DescCampo Then Return

            If IsNumeric(Me.txt_FrPagto.Text) = True Then

                Dim Rst_Consulta As New ADODB.Recordset

                With Rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                If Me.validarFiliaisCarteiraPagamento = True Then
                    Sql_Comando = ValidarFiliaisFormaPagamento(Me.txt_FrPagto.Text, False, False)
                Else
                    Sql_Comando = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                                  "WHERE CD_FORMA_PAGAMENTO = " & Me.txt_FrPagto.Text & " " &
                                  "AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                     Me.Name, 0, Rst_Consulta, Sql_Comando)

                Sql_Comando = String.Empty

                If Rst_Consulta.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Nenhum Registro com este Código",
                                       ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.lbl_FrPagto.Text = Rst_Consulta.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_Consulta.Close()
                Rst_Consulta = Nothing

            Else
                Me.lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_FrPagto_Click(sender As System.Object, e As System.EventArgs)

        Try

            ' The "_FrPagto" suffix on frm_Nome marks this search as a payment method search.
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Vendedor"

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, Me.txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, Me.txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Vendedor_Click(sender, e)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Checks that the code belongs to an entity flagged X_VENDEDOR = 1, with the extra filter from
    ''' Get_Filtro_Entidade_Filial appended, and shows its name.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Try

            Dim Cnn_Comando As ADODB.Recordset
            Dim Sql_Comando As String

            If Me.txt_Vendedor.Text = Variaveis.txt_DescCampo Then Return

            If IsNumeric(Me.txt_Vendedor.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim Rst_Consulta As New ADODB.Recordset

                With Rst_Consulta
                    ' Cnn_Comando refers to the same Recordset object as Rst_Consulta, so the
                    ' reads and the Close below act on the query just opened.
                    Cnn_Comando = Rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql_Comando = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                              "WHERE CD_ENTIDADE = " & Me.txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                     Me.Name, 0, Rst_Consulta, Sql_Comando)

                Sql_Comando = String.Empty

                If Cnn_Comando.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Nenhum Vendedor com este Código.",
                                       ErrorIconAlignment.MiddleLeft)
                    ' As with the other code fields, an unknown salesperson keeps focus in the
                    ' field.
                    e.Cancel = True

                Else

                    Me.lbl_Vendedor.Text = Cnn_Comando.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                End If

                Cnn_Comando.Close()
                Rst_Consulta = Nothing
                Cnn_Comando = Nothing

            Else
                Me.lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Vendedor_Click(sender As System.Object, e As System.EventArgs)

        Try

            frm_Nome = Me.Name & "_Vendedor"
            ' The caption is set before Centra_Pesquisa opens frm_PesqEntidades, so this search is
            ' titled for salespeople.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Shows "PENDENTE" in NR_DOCUMENTO_NF for any non-numeric value, including DBNull; only the
    ''' shown value changes, not the bound data.
    ''' </summary>
    Private Sub dgv_Cupom_Importado_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Cupom_Importado.CellFormatting

        If Me.dgv_Cupom_Importado.Columns(e.ColumnIndex).Name = "NR_DOCUMENTO_NF" Then
            If IsNumeric(e.Value) = False Then
                e.Value = "PENDENTE"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks up a coupon number in DBO.SEL_PDV and copies its customer, portfolio, payment method
    ''' and salesperson codes and names into the form. When nothing is found all eight fields are
    ''' cleared. It never cancels, and non-numeric text leaves the fields untouched.
    ''' </summary>
    Private Sub txt_NrDocumento_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Try

            Dim Cnn_Comando As ADODB.Recordset

            If IsNumeric(Me.txt_NrDocumento_Final.Text) = True Then

                Dim Rst_Consulta As New ADODB.Recordset
                Dim Sql_Comando As String
                Dim Sql_Filtro As String

                With Rst_Consulta
                    Cnn_Comando = Rst_Consulta
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql_Filtro = String.Empty
                ' The filter always needs CD_PDV > 0, and company, branch and printer are added
                ' only when numeric. Example: company 1, branch 2 and an empty printer give "AND
                ' (CD_PDV > 0) AND CD_EMPRESA = 1 AND CD_FILIAL = 2".
                Sql_Filtro = "AND (CD_PDV > 0)"

                If IsNumeric(Me.txt_Empresa.Text) = True Then
                    Sql_Filtro = Sql_Filtro & " AND CD_EMPRESA = " & Me.txt_Empresa.Text
                End If

                If IsNumeric(Me.txt_Filial.Text) = True Then
                    Sql_Filtro = Sql_Filtro & " AND CD_FILIAL = " & Me.txt_Filial.Text
                End If

                If IsNumeric(Me.txt_Impressora.Text) = True Then
                    Sql_Filtro = Sql_Filtro & " AND CD_IMPRESSORA = " & Me.txt_Impressora.Text
                End If

                Sql_Comando = "SELECT CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_VENDEDOR, " &
                              "DS_ENTIDADE, DS_CARTEIRA, DS_FORMA_PAGAMENTO, DS_VENDEDOR " &
                              "FROM DBO.SEL_PDV WHERE NR_CUPOM_FISCAL = " & Me.txt_NrDocumento_Final.Text & Sql_Filtro

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                                         Me.Name, 0, Rst_Consulta, Sql_Comando)

                Sql_Comando = String.Empty

                ' When several rows match, the first row of the recordset fills the fields.
                If Cnn_Comando.RecordCount > 0 Then
                    Me.txt_Entidade.Text = Cnn_Comando.Fields("CD_CLIENTE").Value
                    Me.txt_Carteira.Text = Cnn_Comando.Fields("CD_CARTEIRA").Value
                    Me.txt_FrPagto.Text = Cnn_Comando.Fields("CD_FORMA_PAGAMENTO").Value
                    Me.txt_Vendedor.Text = Cnn_Comando.Fields("CD_VENDEDOR").Value
                    Me.lbl_Entidade.Text = Cnn_Comando.Fields("DS_ENTIDADE").Value
                    Me.lbl_Carteira.Text = Cnn_Comando.Fields("DS_CARTEIRA").Value
                    Me.lbl_FrPagto.Text = Cnn_Comando.Fields("DS_FORMA_PAGAMENTO").Value
                    Me.lbl_Vendedor.Text = Cnn_Comando.Fields("DS_VENDEDOR").Value
                Else
                    Me.txt_Entidade.Text = ""
                    Me.txt_Carteira.Text = ""
                    Me.txt_FrPagto.Text = ""
                    Me.txt_Vendedor.Text = ""
                    Me.lbl_Entidade.Text = ""
                    Me.lbl_Carteira.Text = ""
                    Me.lbl_FrPagto.Text = ""
                    Me.lbl_Vendedor.Text = ""
                End If

                Cnn_Comando.Close()
                Rst_Consulta = Nothing
                Cnn_Comando = Nothing

            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub dgv_Cupom_Click(sender As System.Object, e As System.EventArgs) Handles dgv_Cupom.Click

        If Me.dgv_Cupom.RowCount > 0 Then
            Me.Nr_Grid_Selecionada = 0
            Call Carrega_Grid_Itens()
        End If

    End Sub

    ''' <summary>
    ''' Loads items of the imported coupon; Nr_Grid_Selecionada is left unchanged.
    ''' </summary>
    Private Sub dgv_Cupom_Importado_Click(sender As System.Object, e As System.EventArgs) Handles dgv_Cupom_Importado.Click
        If Me.dgv_Cupom_Importado.RowCount > 0 Then
            Call Carrega_Grid_Itens_Importados()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes VL_TOTAL for the edited row as the quantity to return times the unit price, and
    ''' treats a non-numeric value as 0. Example: quantity "3" and price "2" give 6; an empty
    ''' quantity gives 0.
    ''' </summary>
    Private Sub dgv_Cupom_Item_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Cupom_Item.CellEndEdit

        Dim Nr_Quantidade As String = Me.dgv_Cupom_Item.CurrentRow.Cells("NR_QUANTIDADE_DEVOLVER").Value
        Dim Vl_Unitario As String = Me.dgv_Cupom_Item.CurrentRow.Cells("VL_UNITARIO").Value

        If IsNumeric(Nr_Quantidade) = False Then
            Nr_Quantidade = 0
        End If

        If IsNumeric(Vl_Unitario) = False Then
            Vl_Unitario = 0
        End If

        ' Both operands are strings, so VB converts them to numbers using the current culture
        ' before multiplying.
        Me.dgv_Cupom_Item.CurrentRow.Cells("VL_TOTAL").Value = Nr_Quantidade * Vl_Unitario

    End Sub

    Private Sub dgv_Cupom_Item_Click(sender As Object, e As System.EventArgs) Handles dgv_Cupom_Item.Click
        Me.Nr_Grid_Selecionada = 1
    End Sub

    Private Sub dgv_Cupom_Item_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Cupom_Item.EditingControlShowing
        ' The grid reuses its editing control, so the handler is removed first to keep it from
        ' being attached twice; only column index 12 gets the Grid_Numeros_Decimal key filter.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 12 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        End If
    End Sub

#Region "Impressora"

    Private Sub txt_Impressora_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Impressora.GotFocus
        ' Unlike the other fields, the printer field has no Validating handler here; its code is
        ' used only as a filter by txt_NrDocumento_Final_Validating.
        Call ComFocus(Me, Me.txt_Impressora, "Código da Impressora PDV.", 0)
    End Sub

    Private Sub txt_Impressora_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Impressora.LostFocus
        Call SemFocus(Me, Me.txt_Impressora, 1)
    End Sub

    Private Sub txt_Impressora_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Impressora.KeyDown

        Try

            ' The search key opens the printer lookup, as in the other code fields.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Impressora_Click(sender, e)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Impressora_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Impressora.KeyPress
        ' Uses the same Numeros key filter as the other code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

End Class
