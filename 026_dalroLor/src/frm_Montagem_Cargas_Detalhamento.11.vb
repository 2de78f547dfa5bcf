' Backs the load-assembly detail form: it handles the vendor, load-value and branch inputs, and
' the grid of candidate documents stored per user in DBO.TMP_CARGAS_PESQUISA. Carregar_Clientes
' fills the shared Cliente list with client/payment-form pairs from that table.
' Valida_Pendencias_Cliente and btn_Todos_Click walk that list, so it must be loaded first.
' Clients with open receivables are flagged DS_INADIMPLENTE = 'SIM'; CellFormatting then locks and
' tints their rows, and CellClick either toggles X_INCLUIR or asks for credit authorization
' through the global X_Autorizou_Credito. Bulk buttons change X_INCLUIR in the table and reload
' the grid through Carrega_Grid_Notas.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.UI.Controles
Imports Mivorio.Empresarial.Design

Partial Public Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' The typed character is replaced by the code Numeros returns for it, so any key filtering
        ' for the vendor field is done by that helper.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            ' Pressing the configured search key (Cd_Campo_Pesq) opens the vendor search exactly
            ' as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Vendedor_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric code must match an entity flagged X_VENDEDOR = 1 under the branch filter, or
    ''' validation is cancelled. Non-numeric text, including an empty field, is accepted and clears
    ''' the description.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely: no lookup, and the label and
            ' error icon are left as they were.
            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' Lets the status bar repaint before the blocking query runs.
                Application.DoEvents()
                Dim Rst_Busca As New ADODB.Recordset
                Dim Sql As String
                With Rst_Busca
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' For code 15 the query ends "CD_ENTIDADE = 15 AND X_VENDEDOR = 1", followed
                    ' by whatever condition Get_Filtro_Entidade_Filial builds for this form.
                    Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Busca, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the field until a valid vendor code or
                        ' non-numeric text is entered.
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        ' An empty message clears any earlier error icon on the field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst_Busca = Nothing
            Else
                lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            ' The global frm_Nome is set to this form's name plus "_Vendedor" before the shared
            ' entity search form is opened.
            frm_Nome = Me.Name & "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlCarga_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCarga.GotFocus
        Call ComFocus(Me, txt_VlCarga, "Valor da Carga.", 0)
    End Sub

    Private Sub txt_VlCarga_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCarga.LostFocus
        Call SemFocus(Me, txt_VlCarga, 1)
    End Sub


    Private Sub txt_VlCarga_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCarga.KeyPress
        ' NumerosD gets both the key and the current text of the active control, which is
        ' txt_VlCarga while typing, so it can judge the key against what is already in the field.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlCarga_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCarga.Validating
        Try
            ' e.Cancel is never set here, so focus leaves the field even when formatting throws;
            ' the error is only reported.
            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Cargas_Todas_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Cargas_Todas.Click
        Try
            ' Printing all loads is done by simulating the configured print key.
            ' Busca_Descricao_Tecla supplies the key name and it is wrapped in braces for
            ' SendKeys; a key named F5 becomes "{F5}".
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Cargas_Selecionada_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_Cargas_Selecionada.Click
        ' Printing the selected load calls Relatorio directly, with no error handler around it.
        Call Relatorio(1)
    End Sub

    Private Sub lkb_Rota_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Rota.LinkClicked

        ' These globals are set before the routes form opens. Codigo_Pesquisado is only
        ' overwritten when the route text is numeric, otherwise it keeps its previous value.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Rota.Text) Then Codigo_Pesquisado = txt_Rota.Text

        Call CentraMDIFilho_Modal(frm_Rotas)

        ' txt_Rota is read again after the modal routes form closes, and
        ' X_VALIDAR_ROTA_MONTAGEM_CARGA is fetched for that route into X_Valida_Rota.
        If IsNumeric(txt_Rota.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Valida Rota."
            Application.DoEvents()

            X_Valida_Rota = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_VALIDAR_ROTA_MONTAGEM_CARGA", "TBL_ROTAS", "CD_ROTA = " & txt_Rota.Text, "", "")
        End If

    End Sub

    Private Sub dgv_Pesquisa_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Pesquisa.EditingControlShowing
        ' DataGridView reuses its editing control across cells, so the handler is removed first.
        ' This stops handlers from stacking, and only NR_SEQUENCIA cells get the numeric key
        ' filter.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros
        If DirectCast(sender, DataGridView).CurrentCell.OwningColumn.Name = "NR_SEQUENCIA" Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros
        End If
    End Sub

    Private Sub dgv_Pesquisa_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellClick
        Try
            If e.RowIndex >= 0 Then

                ' Rows already credit-authorized by a user, and rows of origin "NFO", ignore
                ' clicks entirely.
                If IsNumeric(dgv_Pesquisa.Rows(e.RowIndex).Cells("CD_USUARIO_AUTORIZOU_CREDITO").Value) Then Exit Sub
                If dgv_Pesquisa.Rows(e.RowIndex).Cells("DS_ORIGEM").Value = "NFO" Then Exit Sub

                If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "X_INCLUIR" Then
                    Dim X_Gerar_Autoriza_Credito As Boolean = False
                    Dim X_Bloqueado_Aprazo As Boolean = False
                    Dim DS_Inadimplencia As String = ""

                    ' DBNull cells fall back to False and "", so they never demand authorization
                    ' on their own.
                    If Not IsDBNull(dgv_Pesquisa.Rows(e.RowIndex).Cells("X_FATURAMENTO_BLOQUEADO_APRAZO").Value) Then X_Bloqueado_Aprazo = dgv_Pesquisa.Rows(e.RowIndex).Cells("X_FATURAMENTO_BLOQUEADO_APRAZO").Value
                    If Not IsDBNull(dgv_Pesquisa.Rows(e.RowIndex).Cells("DS_INADIMPLENTE").Value) Then DS_Inadimplencia = dgv_Pesquisa.Rows(e.RowIndex).Cells("DS_INADIMPLENTE").Value

                    ' Authorization is required only while X_Validar_Pendencia_Financeira is on. A
                    ' blocked deferred-billing row or a delinquent client forces it. Otherwise,
                    ' when X_Exibir_Pendecia_Financeira_Usuario is on, Get_Pendencias_Cliente
                    ' decides, using the row's payment form and client.
                    If X_Bloqueado_Aprazo And X_Validar_Pendencia_Financeira Then
                        X_Gerar_Autoriza_Credito = True
                    ElseIf X_Validar_Pendencia_Financeira Then

                        If DS_Inadimplencia = "SIM" Then
                            X_Gerar_Autoriza_Credito = True
                        Else
                            If X_Exibir_Pendecia_Financeira_Usuario Then X_Gerar_Autoriza_Credito = Get_Pendencias_Cliente(dgv_Pesquisa.Rows(e.RowIndex).Cells("CD_FORMA_PAGAMENTO").Value, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", dgv_Pesquisa.Rows(e.RowIndex).Cells("CD_ENTIDADE").Value, "CD_CLIENTE = " & dgv_Pesquisa.Rows(e.RowIndex).Cells("CD_ENTIDADE").Value & " AND VL_SALDO > 0", True, True, "")
                        End If

                    End If

                    If X_Gerar_Autoriza_Credito Then

                        ' Reset before the prompt, so only the authorization form can set it;
                        ' answering No leaves it False.
                        X_Autorizou_Credito = False

                        If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", Microsoft.VisualBasic.MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            frm_Chamou = Me.Name
                            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                        End If

                        If X_Autorizou_Credito = False Then
                            ' Without authorization the checkbox is locked for this row and the
                            ' user is told why.
                            dgv_Pesquisa.Rows(e.RowIndex).Cells("X_INCLUIR").ReadOnly = True
                            MsgBox("NÃO É POSSÍVEL MARCAR UM [PEDIDO] PARA O CLIENTE ATUAL!" & vbNewLine & "O CLIENTE ATUAL POSSUI PENDÊNCIAS FINANCEIRAS.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Else
                            ' The temp-table row is keyed by origin, launch code and user, with
                            ' quotes in the origin doubled. It is marked not delinquent so later
                            ' reloads and btn_Todos treat it as selectable.
                            CnBanco.Execute("UPDATE DBO.TMP_CARGAS_PESQUISA SET DS_INADIMPLENTE = 'NÃO' WHERE DS_ORIGEM = '" & Replace(Convert.ToString(dgv_Pesquisa.Rows(e.RowIndex).Cells("DS_ORIGEM").Value), "'", "''") & "' AND CD_LANCAMENTO = " & dgv_Pesquisa.Rows(e.RowIndex).Cells("CD_LANCAMENTO").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                            ' Clearing both cells matters because CellFormatting relocks any row
                            ' where either flag still shows a block.
                            dgv_Pesquisa.Rows(e.RowIndex).Cells("X_FATURAMENTO_BLOQUEADO_APRAZO").Value = False
                            dgv_Pesquisa.Rows(e.RowIndex).Cells("DS_INADIMPLENTE").Value = "NÃO"

                            dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Cor
                            dgv_Pesquisa.Rows(e.RowIndex).Cells("X_INCLUIR").ReadOnly = False
                            dgv_Pesquisa.Rows(e.RowIndex).Cells("X_INCLUIR").Value = True
                        End If
                    Else
                        ' The lock is lifted first, so a row locked by an earlier refusal can
                        ' still be toggled once no authorization is needed.
                        dgv_Pesquisa.Rows(e.RowIndex).Cells("X_INCLUIR").ReadOnly = False

                        If dgv_Pesquisa.Rows(e.RowIndex).Cells("X_INCLUIR").Value = True Then
                            dgv_Pesquisa.Rows(e.RowIndex).Cells("X_INCLUIR").Value = False
                        Else
                            dgv_Pesquisa.Rows(e.RowIndex).Cells("X_INCLUIR").Value = True
                        End If
                    End If
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs for every painted cell. It only ever sets ReadOnly to True and tints the row; it never
    ''' unlocks a cell.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try
            ' Guards against formatting events that arrive while the grid has no rows.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            ' Rows of origin "NFO" keep their default style.
            If dgv_Pesquisa.Rows(e.RowIndex).Cells("DS_ORIGEM").Value = "NFO" Then Exit Sub

            ' Unauthorized rows get MistyRose and a locked checkbox when billing is blocked or the
            ' client is flagged "SIM". Rows with an authorizing user get the form's Cor.
            If Not IsNumeric(dgv_Pesquisa.Rows(e.RowIndex).Cells("CD_USUARIO_AUTORIZOU_CREDITO").Value) Then
                If Not IsDBNull(dgv_Pesquisa.Rows(e.RowIndex).Cells("X_FATURAMENTO_BLOQUEADO_APRAZO").Value) Then
                    If dgv_Pesquisa.Rows(e.RowIndex).Cells("X_FATURAMENTO_BLOQUEADO_APRAZO").Value = True Then
                        dgv_Pesquisa.Rows(e.RowIndex).Cells("X_INCLUIR").ReadOnly = True
                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                    End If
                End If

                If Not IsDBNull(dgv_Pesquisa.Rows(e.RowIndex).Cells("DS_INADIMPLENTE").Value) Then
                    If dgv_Pesquisa.Rows(e.RowIndex).Cells("DS_INADIMPLENTE").Value = "SIM" Then
                        dgv_Pesquisa.Rows(e.RowIndex).Cells("X_INCLUIR").ReadOnly = True
                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose
                    End If
                End If
            Else
                dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Cor
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carregar_Clientes(Filtro_NFV As String, Filtro_NFO As String, Filtro_PED As String)
        Try
            ' Cleared first, so repeated loads replace the list instead of appending to it.
            Cliente.Clear()

            frm_Principal.st_Status.Text = "Aguarde... Carregando Lista de Clientes."
            Application.DoEvents()

            Dim Rst_Busca As New ADODB.Recordset
            Dim Sql As String = ""

            With Rst_Busca
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' GROUP BY returns one row per client/payment-form pair. A client 10 using forms 1
                ' and 3 yields two Clientes entries.
                Sql = "SELECT CD_CLIENTE, CD_FORMA_PAGAMENTO FROM DBO.TMP_CARGAS_PESQUISA WHERE (CD_USUARIO = " & Codigo_Usuario & ") GROUP BY CD_CLIENTE, CD_FORMA_PAGAMENTO"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Busca, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    While Not .EOF
                        ' Cliente ends up holding this user's client/payment pairs, which
                        ' Valida_Pendencias_Cliente and btn_Todos_Click iterate.
                        Cliente.Add(New Clientes(.Fields("CD_CLIENTE").Value, .Fields("CD_FORMA_PAGAMENTO").Value))
                        .MoveNext()
                    End While
                End If

                .Close()
            End With

            Rst_Busca = Nothing
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Valida_Pendencias_Cliente()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Validando Pendências Financeiras."
            Application.DoEvents()

            ' Grouping by client means each client is checked once, whatever its payment forms.
            ' Entries (10,1), (10,3) and (12,1) give two checks.
            Dim CLIENTEQUERY =
               From Lista In Cliente
               Group Lista By Lista.Cod_Cliente Into Todos = Group

            If CLIENTEQUERY.Count > 0 Then

                For kk As Integer = 0 To CLIENTEQUERY.Count - 1
                    ' Payment form 0 is passed because this check is per client, not per payment
                    ' form.
                    If Get_Pendencias_Cliente(0, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", CLIENTEQUERY(kk).Cod_Cliente, "CD_CLIENTE = " & CLIENTEQUERY(kk).Cod_Cliente & " AND VL_SALDO > 0", False, False, "") Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Cliente - Pendências Financeiras."
                        Application.DoEvents()

                        ' Every row of that client for this user is flagged 'SIM'; CellFormatting
                        ' then locks those rows.
                        CnBanco.Execute("UPDATE DBO.TMP_CARGAS_PESQUISA SET DS_INADIMPLENTE = 'SIM' WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_CLIENTE = " & CLIENTEQUERY(kk).Cod_Cliente)
                    End If
                Next
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' Selects this user's rows that are neither delinquent nor billing-blocked, plus every
            ' credit-authorized row. A row whose DS_INADIMPLENTE is NULL fails the 'NÃO'
            ' comparison and stays unselected unless it is authorized.
            CnBanco.Execute("UPDATE DBO.TMP_CARGAS_PESQUISA SET X_INCLUIR = 1 WHERE (CD_USUARIO = " & Codigo_Usuario & ") AND (((DS_INADIMPLENTE = 'NÃO') AND (X_FATURAMENTO_BLOQUEADO_APRAZO = 0)) OR (CD_USUARIO_AUTORIZOU_CREDITO IS NOT NULL))")

            If Cliente.Count > 0 Then
                For kk As Integer = 0 To Cliente.Count - 1
                    If X_Exibir_Pendecia_Financeira_Usuario Then
                        ' The second pass runs per client/payment pair, and only when
                        ' X_Exibir_Pendecia_Financeira_Usuario is on.
                        If Get_Pendencias_Cliente(Cliente(kk).Cod_Forma_Pagamento, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", Cliente(kk).Cod_Cliente, "CD_CLIENTE = " & Cliente(kk).Cod_Cliente & " AND VL_SALDO > 0", False, True, "") Then

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Cliente - Pendências Financeiras."
                            Application.DoEvents()

                            ' Deselects only the matching client and payment form, and spares rows
                            ' that already carry a credit authorization.
                            CnBanco.Execute("UPDATE DBO.TMP_CARGAS_PESQUISA SET X_INCLUIR = 0 WHERE (CD_CLIENTE = " & Cliente(kk).Cod_Cliente & ") AND (CD_FORMA_PAGAMENTO = " & Cliente(kk).Cod_Forma_Pagamento & ") AND (CD_USUARIO = " & Codigo_Usuario & ") AND (CD_USUARIO_AUTORIZOU_CREDITO IS NULL)")
                        End If
                    End If
                Next
            End If

            ' Reloads the grid so it reflects the table updates above.
            Carrega_Grid_Notas()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()

            ' Deselects every row for this user, authorized ones included.
            CnBanco.Execute("UPDATE DBO.TMP_CARGAS_PESQUISA SET X_INCLUIR = 0 WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            Carrega_Grid_Notas()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' NumerosP decides which character is kept for the branch code field.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
