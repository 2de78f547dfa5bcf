' Drives the lookup boxes and information button of a report form. Each code box (brand, equipment
' brand, material group, entity group, vehicle, status) calls ComFocus and SemFocus as it gains
' and loses focus, and filters typed keys through a Funcoes routine. When Cd_Campo_Pesq is pressed
' in a box, its button handler runs: it sets the shared frm_Nome, then opens a search window
' through Centra_Pesquisa. Most boxes also check the typed code against the database on
' Validating, show its description in a label and block leaving the box when the code is not
' found. The information button passes temporary table and procedure names, chosen from the report
' and layout combo boxes, to Informacao_Tabelas.
Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub btn_Marca_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btn_Marca.Click
        Try
            ' Mid keeps at most the first 19 characters of the form's Name before the suffix is
            ' added. A Name of frm_Rel_Faturamento is exactly 19 characters, so it gives
            ' frm_Rel_Faturamento_Marca; a longer Name would be cut to 19 characters first.
            ' frm_Nome is set before Centra_Pesquisa runs, so the value is already in place when
            ' the search window opens.
            frm_Nome = Mid(Me.Name, 1, 19) + "_Marca"

            ' This call takes the same form and string as the equipment brand button. Only the
            ' suffix written to frm_Nome differs between the two.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)

        Catch ex As Exception
            ' Every handler reports errors this way: the exception message, a line break, a label,
            ' and the running method's name taken by reflection, along with this form's Name. The
            ' exception is not rethrown.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_Equipamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_Marca_Equipamento.GotFocus

        ' The hint text names the field. The last argument is 0 here and for txt_Status, and 1 for
        ' the other boxes.
        Call ComFocus(Me, txt_Marca_Equipamento, "Código da Marca_Equipamento.", 0)

    End Sub

    Private Sub txt_Marca_Equipamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_Marca_Equipamento.LostFocus

        ' This undoes what ComFocus did when the box took focus.
        Call SemFocus(Me, txt_Marca_Equipamento, 1)

    End Sub

    Private Sub txt_Marca_Equipamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txt_Marca_Equipamento.KeyDown
        Try
            ' Pressing the search key acts like clicking the button beside the box. The
            ' KeyEventArgs is passed on as the click's EventArgs, which works because it derives
            ' from EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Marca_Equipamento_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_Equipamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txt_Marca_Equipamento.KeyPress

        ' The typed character's code goes through Funcoes.Numeros, and the code that comes back
        ' replaces the key. That filter decides what character, if any, reaches the box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Marca_Equipamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txt_Marca_Equipamento.Validating
        Dim rst_Consultas As New ADODB.Recordset
        Try
            ' When the text equals txt_DescCampo, the handler leaves at once without a query and
            ' without cancelling. The label and the error icon keep whatever they showed before.
            If txt_Marca_Equipamento.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text is looked up. Empty or other text goes to the Else branch, which
            ' clears the description and the error, so the box can be left blank.
            If IsNumeric(txt_Marca_Equipamento.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                ' DoEvents lets the window handle pending messages, such as repainting the status
                ' text, before the query holds the UI thread.
                Application.DoEvents()

                Dim str_sql As String

                With rst_Consultas
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what makes RecordCount hold the real row count in
                    ' ADO. The test for zero rows below depends on it.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code is appended straight into the SQL text after it has passed
                    ' IsNumeric. Only brands with X_ATIVO = 1 can match, so an inactive brand
                    ' counts as not found.
                    str_sql =
                        "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " + txt_Marca_Equipamento.Text + " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst_Consultas, str_sql)

                    str_sql = String.Empty

                    ' With no row found, the error icon is shown on the box. Setting e.Cancel
                    ' keeps focus in the box, so the user cannot move on with an unknown code.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca_Equipamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        ' Only the first row's DS_MARCA is read. If several rows matched, the
                        ' others are ignored.
                        lbl_Marca_Equipamento.Text = .Fields("DS_MARCA").Value

                        ' Wherever a code is accepted, the same call is made with an empty
                        ' message.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca_Equipamento, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed and released here on the normal path. The Catch
                    ' block hands it to Fechar_Recordset instead.
                    .Close()
                End With

                rst_Consultas = Nothing

            Else
                ' When the text is not numeric, the description is emptied and validation is not
                ' cancelled.
                lbl_Marca_Equipamento.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca_Equipamento, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' An exception is reported through Trata_Erros and not rethrown. Validation is then
            ' cancelled, so focus stays in the box until the code can be checked.
            Fechar_Recordset(rst_Consultas)
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

            e.Cancel = True
        End Try

    End Sub

    Private Sub btn_Marca_Equipamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btn_Marca_Equipamento.Click
        Try
            ' The suffix _Marca_Equipamento is what tells this button apart from btn_Marca, which
            ' opens the same search.
            frm_Nome = Mid(Me.Name, 1, 19) + "_Marca_Equipamento"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_Grupo.GotFocus

        ' This box follows the same focus, search-key and validation pattern as the equipment
        ' brand box.
        Call ComFocus(Me, txt_Grupo, "Código do Grupo.", 1)

    End Sub

    Private Sub txt_Grupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_Grupo.LostFocus

        Call SemFocus(Me, txt_Grupo, 1)

    End Sub

    Private Sub txt_Grupo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txt_Grupo.KeyPress

        ' This box filters keys with Funcoes.NumerosP, not Funcoes.Numeros.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Grupo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txt_Grupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Grupo_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txt_Grupo.Validating
        Dim rst_Consultas As New ADODB.Recordset
        Try
            If txt_Grupo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Grupo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                Application.DoEvents()

                Dim str_sql As String

                With rst_Consultas
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' CD_GRUPO is selected along with the name, but only DS_GRUPO is read below.
                    ' Inactive groups (X_ATIVO other than 1) are reported as not found.
                    str_sql =
                        "SELECT CD_GRUPO, DS_GRUPO" +
                        " FROM DBO.TBL_MATERIAIS_GRUPO " +
                        "WHERE CD_GRUPO = " + txt_Grupo.Text + " AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst_Consultas, str_sql)

                    str_sql = String.Empty

                    ' Zero rows show the error and cancel validation. Otherwise the group name
                    ' fills lbl_Grupo and the error is cleared, just as in the brand lookup.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                rst_Consultas = Nothing

            Else
                lbl_Grupo.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(rst_Consultas)
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try

    End Sub

    Private Sub btn_Grupo_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btn_Grupo.Click
        Try
            ' No suffix is added here. The group search has its own form, frm_PesqMateriais_Grupo,
            ' rather than frm_PesqPadrao.
            frm_Nome = Mid(Me.Name, 1, 19)

            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btn_Informacao.Click
        Try
            ' The match is on the combo box's exact text. Text that matches no Case makes no call
            ' and shows nothing.
            Select Case cmb_Relatorio.Text
                Case "Faturamento"

                    ' The second argument holds temporary table names and the third holds
                    ' procedure names. When there are several, they are joined with a line break
                    ' and a tab so they form one indented list in a single string. For Faturamento
                    ' the list has four procedure names.
                    Call Informacao_Tabelas(Me,
                        "TMP_FATURAMENTO",
                        "SRE_REL_FATURAMENTO_PDV" + vbCrLf +
                                           vbTab + "SRE_REL_FATURAMENTO_SERVICOS" + vbCrLf +
                                           vbTab + "SRE_REL_FATURAMENTO" + vbCrLf +
                                           vbTab + "SRE_REL_FATURAMENTO_ESTOQUE")

                Case "Cupom Fiscal"

                    ' Cupom Fiscal uses the same temporary table but lists only the PDV procedure.
                    Call Informacao_Tabelas(Me,
                        "TMP_FATURAMENTO",
                        "SRE_REL_FATURAMENTO_PDV")

                Case "Gráficos Faturamento"

                    ' Gráficos Faturamento lists three procedures, the same as Faturamento without
                    ' the stock one.
                    Call Informacao_Tabelas(Me,
                        "TMP_FATURAMENTO",
                        "SRE_REL_FATURAMENTO_PDV" + vbCrLf +
                                           vbTab + "SRE_REL_FATURAMENTO_SERVICOS" + vbCrLf +
                                           vbTab + "SRE_REL_FATURAMENTO")
                Case "Mapas Faturamento"

                    ' Mapas Faturamento passes the same tables and procedures as Gráficos
                    ' Faturamento.
                    Call Informacao_Tabelas(Me,
                        "TMP_FATURAMENTO",
                        "SRE_REL_FATURAMENTO_PDV" + vbCrLf +
                                           vbTab + "SRE_REL_FATURAMENTO_SERVICOS" + vbCrLf +
                                           vbTab + "SRE_REL_FATURAMENTO")
                Case "Comissões"

                    ' For Comissões the layout combo box decides the names. A layout that matches
                    ' neither Case makes no call.
                    Select Case cmb_Layout.Text
                        Case "Faturamento"

                            Call Informacao_Tabelas(Me,
                                "TMP_FATURAMENTO_COMISSOES",
                                "SRE_REL_FATURAMENTO")
                        Case "Recebimento"

                            Call Informacao_Tabelas(Me,
                                "TMP_FATURAMENTO_COMISSOES_RECEBIMENTO",
                                "SRE_REL_FATURAMENTO_COMISSAO_RECEBIMENTOS")
                    End Select

                Case "Ordem de Serviço"

                    Call Informacao_Tabelas(Me,
                        "TMP_ORDEM_SERVICO",
                        "SRE_REL_ORDEM_SERVICO_ITENS")

                Case "Orçamentos"

                    Call Informacao_Tabelas(Me,
                        "TMP_ORCAMENTOS",
                        "SRE_REL_ORCAMENTOS")
                Case "Pedidos"

                    Call Informacao_Tabelas(Me,
                        "TMP_PEDIDOS",
                        "SRE_REL_PEDIDOS")

                Case "Pré-Vendas"

                    ' These two names begin with a space, unlike most of the others.
                    Call Informacao_Tabelas(Me,
                        " TMP_PDV_PRE_VENDA",
                        " SRE_PDV_PRE_VENDA")


                Case "Histórico de Movimentação"

                    ' Five procedures are listed. After the tab, each name after the first carries
                    ' extra spaces for indentation.
                    Call Informacao_Tabelas(Me,
                        "TMP_HISTORICO_FATURAMENTO",
                        "SRE_HISTORICO_MOVIMENTACAO_PDV" + vbCrLf +
                        vbTab + "   SRE_HISTORICO_MOVIMENTACAO_OUTRAS_ENTRADAS" + vbCrLf +
                        vbTab + "   SRE_HISTORICO_MOVIMENTACAO_OUTRAS_SAIDAS" + vbCrLf +
                        vbTab + "   SRE_HISTORICO_MOVIMENTACAO_FATURAMENTO" + vbCrLf +
                        vbTab + "   SRE_HISTORICO_MOVIMENTACAO_ENTRADAS")

                Case "Mont. Carga"

                    Call Informacao_Tabelas(Me,
                        " TMP_MONTAGEM_CARGAS",
                        " SRE_TMP_MONTAGEM_CARGAS")

                Case "Contratos"

                    Select Case cmb_Layout.Text
                        ' The Entidade and Valores layouts share one table and one procedure.
                        Case "Entidade",
                             "Valores"

                            Call Informacao_Tabelas(Me,
                                "TMP_CONTRATOS_GESTAO",
                                "SRE_TMP_CONTRATOS_GESTAO")

                        Case "Detalhamento"

                            Call Informacao_Tabelas(Me,
                                "TMP_CONTRATOS_GESTAO_DETALHAMENTO",
                                "SRE_TMP_CONTRATOS_GESTAO_DETALHAMENTO")

                        Case "Cabeçalho"

                            Call Informacao_Tabelas(Me,
                                "TMP_CONTRATOS_GESTAO_CABECALHO",
                                "SRE_TMP_CONTRATOS_GESTAO_CABECALHO")
                        Case "Histórico"

                            ' This is the one Case that lists two temporary tables, so the table
                            ' argument uses the same line break and tab joining as the procedure
                            ' lists.
                            Call Informacao_Tabelas(Me,
                                "TMP_CONTRATOS_GESTAO_HISTORICO" + vbCrLf +
                                           vbTab + "   TMP_CONTRATOS_GESTAO",
                                "SRE_TMP_CONTRATOS_GESTAO_HISTORICO")
                    End Select
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_Grupo_Entidade.GotFocus

        ' The hint names the entity group field.
        Call ComFocus(Me, txt_Grupo_Entidade, "Código do Grupo de Entidades.", 1)

    End Sub

    Private Sub txt_Grupo_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txt_Grupo_Entidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key routes to btn_Grupo_Entidade_Click, the same as clicking that
                ' button.
                btn_Grupo_Entidade_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grupo_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txt_Grupo_Entidade.KeyPress

        ' This box filters keys with Funcoes.Letras, passing False, rather than a numeric filter.
        ' Validating still runs a query only when the whole text is numeric.
        e.KeyChar = CChar(Funcoes.Letras(e.KeyChar, False))

    End Sub

    Private Sub txt_Grupo_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_Grupo_Entidade.LostFocus

        Call SemFocus(Me, txt_Grupo_Entidade, 1)

    End Sub

    Private Sub txt_Grupo_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txt_Grupo_Entidade.Validating
        Dim rst_Consultas As New ADODB.Recordset
        Try
            If txt_Grupo_Entidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Grupo_Entidade.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo Entidade."
                Application.DoEvents()

                Dim str_sql As String

                With rst_Consultas
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Unlike the material lookups, this query has no X_ATIVO condition, so any
                    ' group with the code is accepted.
                    str_sql =
                        "SELECT CD_GRUPO, DS_GRUPO" +
                        " FROM DBO.TBL_ENTIDADES_GRUPO" +
                        " WHERE CD_GRUPO = " + txt_Grupo_Entidade.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst_Consultas, str_sql)

                    str_sql = String.Empty

                    ' Zero rows show the error and keep focus in the box. A match fills
                    ' lbl_Grupo_Entidade from DS_GRUPO.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else
                        lbl_Grupo_Entidade.Text = .Fields("DS_GRUPO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                rst_Consultas = Nothing

            Else
                lbl_Grupo_Entidade.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' The recordset is released on the error path too, before the error is reported and
            ' validation is cancelled.
            Fechar_Recordset(rst_Consultas)
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_Grupo_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btn_Grupo_Entidade.Click
        Try
            ' The suffix _Grupos goes with the generic search form and the frm_Entidades_Grupos
            ' string.
            frm_Nome = Mid(Me.Name, 1, 19) + "_Grupos"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Veiculo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_Veiculo.GotFocus

        ' The vehicle box uses the same pattern as the others: hint, numeric key filter, search
        ' key and a database check.
        Call ComFocus(Me, txt_Veiculo, "Código do Veículo.", 1)

    End Sub

    Private Sub txt_Veiculo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_Veiculo.LostFocus

        Call SemFocus(Me, txt_Veiculo, 1)

    End Sub

    Private Sub txt_Veiculo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txt_Veiculo.KeyPress

        ' This box uses the same Funcoes.Numeros filter as the equipment brand box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Veiculo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txt_Veiculo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key opens the vehicle search through btn_Veiculo_Click.
                btn_Veiculo_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Veiculo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txt_Veiculo.Validating
        Dim rst_Consultas As New ADODB.Recordset
        Try
            ' A text equal to txt_DescCampo skips the check, as in the other boxes.
            If txt_Veiculo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Veiculo.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                Application.DoEvents()

                Dim str_sql As String

                With rst_Consultas
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The vehicle query has no X_ATIVO condition, so any vehicle with that code is
                    ' accepted.
                    str_sql =
                        "SELECT DS_VEICULO" +
                        " FROM DBO.TBL_ENTIDADES_VEICULOS " +
                        "WHERE CD_VEICULO = " + txt_Veiculo.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst_Consultas, str_sql)

                    str_sql = String.Empty

                    If .RecordCount = 0 Then
                        ' Unlike the other lookups, this message has no final period.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        ' A match fills lbl_Veiculo from DS_VEICULO of the first row.
                        lbl_Veiculo.Text = .Fields("DS_VEICULO").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                rst_Consultas = Nothing

            Else
                ' Non-numeric or empty text clears the vehicle description and lets focus leave.
                lbl_Veiculo.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(rst_Consultas)
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
            e.Cancel = True
        End Try
    End Sub

    Private Sub btn_Veiculo_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles btn_Veiculo.Click
        Try
            ' As with the group search, no suffix is added and a dedicated search form is used.
            frm_Nome = Mid(Me.Name, 1, 19)

            ' The vehicle search is opened with the frm_Transportador_Veiculos string.
            Call Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Status_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_Status.GotFocus

        ' The status box passes 0 as the last argument, like the equipment brand box.
        Call ComFocus(Me, txt_Status, "Código do Status.", 0)

    End Sub

    Private Sub txt_Status_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txt_Status.LostFocus

        ' SemFocus is called with 1 here, the same as for every other box.
        Call SemFocus(Me, txt_Status, 1)

    End Sub

    Private Sub txt_Status_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) _
        Handles txt_Status.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                ' The search key runs btn_Status_Click, the same as clicking that button.
                btn_Status_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Status_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) _
        Handles txt_Status.KeyPress

        ' Status codes are filtered with Funcoes.Numeros, the same as the vehicle and equipment
        ' brand boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
