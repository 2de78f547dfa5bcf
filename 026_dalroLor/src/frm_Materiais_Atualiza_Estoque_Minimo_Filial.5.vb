' Loads one user's summed minimum and maximum stock rows from a temporary table into a grid,
' checks the branch and product codes typed on the form against the database, and sends toolbar
' buttons through keyboard shortcuts. Most buttons send their shortcut key with SendKeys, so the
' form's KeyDown handler is the one place that runs search, print, table info and exit. Executar
' is the exception and calls Gerar_Estoque_Minimo directly. Load must run first: it reads
' permissions, attaches TbEstoque_Minimo to CnBanco and sets Nr_Indice_Calcular_Maximo, and
' FormClosed later closes those recordsets. The shared fields frm_Nome and txt_DescCampo are set
' before a lookup form opens, and the Validating handlers read txt_DescCampo.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Materiais_Atualiza_Estoque_Minimo_Filial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates Ds_Pesquisa and Bs_Pesquisa anew on each call, so binding replaces any earlier
    ''' result instead of adding to it. Rows come only from the temporary table, filtered by
    ''' Codigo_Usuario.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Ds_Pesquisa = New DataSet
            Bs_Pesquisa = New BindingSource

            Dim Nm_Tabela As String = ""
            Dim Sql As String = ""

            ' Sums the quantities per material, branch, company, index, X_GERAR and X_INTEIRA.
            ' Nr_Media is placed in the SQL text as a literal column, so every row carries the
            ' same month count. When X_INTEIRA is 1, the minimum is rounded to a whole number and
            ' a rounded zero becomes 1. For example, a summed 0.4 gives 1 and 2.6 gives 3; any
            ' other flag value keeps the raw sum. Because X_INTEIRA is in the GROUP BY, one
            ' material with two different flag values produces two rows.
            Sql = "SELECT " & _
                  "CD_USUARIO, " & _
                  "CD_MATERIAL, " & _
                  "CD_FILIAL, " & _
                  "CD_EMPRESA, " & _
                  "DS_MATERIAL, " & _
                  Nr_Media & " AS NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, " & _
                  "NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, " & _
                  "SUM(NR_QUANTIDADE_VENDA) AS NR_QUANTIDADE_VENDA, " & _
                  "CASE X_INTEIRA WHEN 1 THEN CASE WHEN ROUND(SUM(NR_QUANTIDADE_MINIMA),0) = 0 THEN 1 ELSE ROUND(SUM(NR_QUANTIDADE_MINIMA),0) END ELSE SUM(NR_QUANTIDADE_MINIMA) END AS NR_QUANTIDADE_MINIMA, " & _
                  "SUM(NR_QUANTIDADE_MAXIMA) AS NR_QUANTIDADE_MAXIMA, " & _
                  "X_GERAR " & _
                  "FROM DBO.SRE_TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " & _
                  "WHERE (CD_USUARIO = " & Codigo_Usuario & ") " & _
                  "GROUP BY CD_USUARIO, " & _
                  "CD_MATERIAL, " & _
                  "CD_FILIAL, " & _
                  "CD_EMPRESA, " & _
                  "DS_MATERIAL, " & _
                  "NR_INDICE_CALCULAR_ESTOQUE_MAXIMO, " & _
                  "X_GERAR, " & _
                  "X_INTEIRA " & _
                  "ORDER BY DS_MATERIAL"
            ' Setting the status text and calling DoEvents lets the label repaint before the query
            ' blocks the UI thread.
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            ' The table name passed here must match the name used for DataMember below, or the
            ' binding finds no table and throws.
            Set_Data_Pesquisa(Sql, Ds_Pesquisa, "SRE_TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL", 0)
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SRE_TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL").TableName
            dgv_Detalhamento.DataSource = Bs_Pesquisa

            If dgv_Detalhamento.RowCount = 0 Then

                MsgBox("NENHUM REGISTRO [NF VENDA/CUPOM FISCAL] LOCALIZADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                st_Status.Text = "Nenhum Registro Localizado."

            Else

                ' Restores the earlier selection only when Linha_Atual is above zero. Row 0 is
                ' deselected first so that two rows are not highlighted after the grid is rebound.
                If Linha_Atual > 0 Then

                    dgv_Detalhamento.Rows.Item(0).Selected = False
                    dgv_Detalhamento.Rows.Item(Linha_Atual).Selected = True

                End If

            End If

            Loading_Fim(False)

            Nm_Tabela = String.Empty
            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Each handler in this form sends the exception message and the current method's name
            ' to Trata_Erros instead of letting the exception escape the event.
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Centres the headers of the code, flag and factor columns and right-aligns the quantity
    ''' headers. It needs these columns to exist already under these exact names; Load calls it
    ''' before any data is bound, so the names must match the designer's columns.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_EMPRESA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_INDICE_CALCULAR_ESTOQUE_MAXIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_QUANTIDADE_MINIMA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE_MAXIMA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, binding Bs_Pesquisa fills only the existing columns
            ' and adds none. Those columns must therefore map to the field names and aliases in
            ' the SELECT.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' A State of 1 is ADO's open state. Close is called only then, and both recordset references
    ''' are cleared before Libera_Form runs.
    ''' </summary>
    Private Sub frm_Materiais_Atualiza_Estoque_Minimo_Filial_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbEstoque_Minimo.State = 1 Then TbEstoque_Minimo.Close()
            TbEstoque_Minimo = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Each configured key code is acted on only when Shift is not held. Every branch exits at
    ''' once, so one key press triggers at most one action. The Cd_Novo key only moves focus to the
    ''' product box, and only when that box is enabled.
    ''' </summary>
    Private Sub frm_Materiais_Atualiza_Estoque_Minimo_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = False Then

                e.Handled = False

                If txt_Produto.Enabled = True Then txt_Produto.Focus()

                Exit Sub

            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = False Then

                e.Handled = False

                Call Relatorio()

                Exit Sub

            End If

            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then

                e.Handled = False

                Call Pesquisar()
                Exit Sub

            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then

                e.Handled = False

                ' Passes the temporary table's name and the view and table names this form reads.
                Call Informacao_Tabelas(Me, "TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL", "SEL_MATERIAIS_ESTOQUE_MINIMO_FILIAL / SRE_TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL")

                Exit Sub

            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then

                e.Handled = False

                Me.Close()

                Exit Sub

            End If


        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Every key press reaching the form is handed to Enter_Tab.
    ''' </summary>
    Private Sub frm_Materiais_Atualiza_Estoque_Minimo_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Materiais_Atualiza_Estoque_Minimo_Filial_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Runs in order: permissions, menu hints, header alignment, images, saved form settings and
    ''' focus helpers. It then attaches the recordset, reads branch settings and fills the branch
    ''' fields.
    ''' </summary>
    Private Sub frm_Materiais_Atualiza_Estoque_Minimo_Filial_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            ' Stores the current frm_Nome into frm_Detalhamento when the form loads.
            frm_Detalhamento = frm_Nome

            Call Alinha_Header()
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' The connection and client-side cursor are set here, before TbEstoque_Minimo is
            ' opened anywhere in the form.
            TbEstoque_Minimo.ActiveConnection = CnBanco
            TbEstoque_Minimo.CursorLocation = CursorLocationEnum.adUseClient

            Dim Ds_Select As New DataSet

            ' Takes NR_INDICE_CALCULAR_ESTOQUE_MAXIMO from the first row of the first table, and
            ' only when such a row exists.
            Ds_Select = Get_Configuracoes_Adicionais_Filial()
            If Ds_Select.Tables.Count > 0 AndAlso Ds_Select.Tables(0).Rows.Count > 0 Then
                Nr_Indice_Calcular_Maximo = Ds_Select.Tables(0).Rows.Item(0)("NR_INDICE_CALCULAR_ESTOQUE_MAXIMO").ToString
            End If

            ' Falls back to 2 when the value is missing or not numeric. For example, a database
            ' null gives "" from ToString, IsNumeric("") is False, and the index becomes 2.
            If Not IsNumeric(Nr_Indice_Calcular_Maximo) Then Nr_Indice_Calcular_Maximo = 2

            ' Fills the branch field with the logged-in branch's code and name, so the user starts
            ' from that branch.
            txt_Filial.Text = Codigo_Filial
            lbl_Filial.Text = Ds_Filial_Logada

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Only users whose permission row has X_Alterar set get the unsaved-changes prompt and the
    ''' error check. A disabled search button is treated as the sign of pending work. Yes takes no
    ''' action here and goes on to the error check. No clears the error icons and disposes the form
    ''' when the MDI parent is closing. Cancel keeps the form open.
    ''' </summary>
    Private Sub frm_Materiais_Atualiza_Estoque_Minimo_Filial_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Pesquisar.Enabled = False Then

                    Dim Bt_Click As MsgBoxResult

                    Bt_Click = MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)

                    Select Case Bt_Click

                        Case MsgBoxResult.Yes
                        Case MsgBoxResult.No

                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                        Case MsgBoxResult.Cancel

                            e.Cancel = True
                            Exit Sub

                    End Select

                End If

                ' The form closes only when Verifica_ErrorProvider returns False for this form's
                ' controls.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Sends the key text from Busca_Descricao_Tecla wrapped in braces, so the click runs through
    ''' the same KeyDown path as the shortcut.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Starts generation directly, with no Try block of its own.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Gerar_Estoque_Minimo()
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Passes the typed character's code to Numeros and turns the result back into the
        ' character the text box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub ed_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            ' The lookup key opens the same branch search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' An empty code sets an error icon and clears the name but does not cancel, so focus can still
    ''' leave the box. Text equal to txt_DescCampo, the value saved before a lookup, skips a second
    ''' query.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            If txt_Filial.Text = "" Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Filial.Text = ""

                Exit Sub

            Else

                If txt_Filial.Text = txt_DescCampo Then Exit Sub

                If IsNumeric(txt_Filial.Text) Then

                    st_Status.Text = "Aguarde... Pesquisando Filial."
                    System.Windows.Forms.Application.DoEvents()

                    Dim RsFilial As New Recordset
                    Dim CmdFilial As New ADODB.Command
                    Dim Sql As String

                    With RsFilial

                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The branch code goes in as a parameter, while the company code is joined
                        ' into the text. A branch therefore matches only within the logged-in
                        ' company.
                        Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = " & Codigo_Empresa

                        CmdFilial.ActiveConnection = CnBanco
                        CmdFilial.CommandType = CommandTypeEnum.adCmdText
                        CmdFilial.CommandText = Sql
                        ' The text is already known to be numeric, so CDbl succeeds; for example,
                        ' "12" becomes 12.0 for an adDouble parameter.
                        CmdFilial.Parameters.Append(CmdFilial.CreateParameter("CD_FILIAL", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, , CDbl(txt_Filial.Text)))

                        .Open(CmdFilial, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

                        Sql = String.Empty

                        ' A static client-side cursor gives a real RecordCount, so zero reliably
                        ' means no branch. In that case focus is held in the box through e.Cancel.
                        If .RecordCount = 0 Then

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                            e.Cancel = True

                        Else

                            lbl_Filial.Text = .Fields("DS_FILIAL").Value

                            ' An empty message removes the error icon from the box.
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                        End If

                        .Close()

                        RsFilial = Nothing

                    End With
                Else

                    ' Non-numeric text clears the name and flags the box but does not cancel
                    ' validation.
                    lbl_Filial.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        Try

            ' Records the calling form and the current text before the lookup opens. Validating
            ' can then tell that the text is unchanged and skip its query.
            frm_Nome = Me.Name
            txt_DescCampo = txt_Filial.Text

            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Every typed character is replaced by what Letras returns for it, called with True.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Produto_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Numeric text is matched against either the material code or the barcode, among active items
    ''' only. Non-empty, non-numeric text opens the material lookup instead. An empty box is
    ''' allowed: the name and icon are cleared and nothing is cancelled.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try

            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) Then

                st_Status.Text = "Aguarde... Pesquisando Produto."
                System.Windows.Forms.Application.DoEvents()

                Dim RsMateriais As New Recordset
                Dim CmdMateriais As New ADODB.Command
                Dim Sql As String

                With RsMateriais

                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_VENDA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = ? OR CD_CODBARRA = ?) AND (X_ATIVO = 1)"

                    CmdMateriais.ActiveConnection = CnBanco
                    CmdMateriais.CommandType = CommandTypeEnum.adCmdText
                    CmdMateriais.CommandText = Sql
                    CmdMateriais.Parameters.Append(CmdMateriais.CreateParameter("CD_MATERIAL", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, , CDbl(txt_Produto.Text)))
                    ' The barcode parameter's size is the text length. Because the text passed
                    ' IsNumeric, it is never empty here.
                    CmdMateriais.Parameters.Append(CmdMateriais.CreateParameter("CD_CODBARRA", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, txt_Produto.Text.Length, txt_Produto.Text))

                    .Open(CmdMateriais, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        ' Replaces the typed text with CD_MATERIAL, so a barcode entry is shown as
                        ' the material code afterwards. txt_DescCampo is not updated here.
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    RsMateriais = Nothing

                End With

            ElseIf txt_Produto.Text <> "" Then

                frm_Nome = Me.Name

                Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                ' If the lookup leaves non-numeric text in the box, the product box, its name and
                ' its icon are all cleared.
                If Not IsNumeric(txt_Produto.Text) Then

                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                End If

            Else

                lbl_Produto.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click

        Try

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_DtEmissao_Inicio_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicio.GotFocus
        Call ComFocus(Me, txt_DtEmissao_Inicio, "Data de Inínio Estoque Mínimo/Máximo.", 0)
    End Sub
    Private Sub txt_DtEmissao_Inicio_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicio.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Inicio, 1)
    End Sub
    Private Sub txt_DtEmissao_Inicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Inicio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An empty start date clears the end date. A start date that Format_Data rejects keeps focus
    ''' in the box. An accepted start date is copied into the end date, which the user can then
    ''' change.
    ''' </summary>
    Private Sub txt_DtEmissao_Inicio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicio.Validating

        Try

            If Trim(txt_DtEmissao_Inicio.Text) = "" Then

                txt_DtEmissao_Fim.Text = ""

                Exit Sub

            End If

            If Not Format_Data(txt_DtEmissao_Inicio, txt_DtEmissao_Inicio.Text) Then

                e.Cancel = True

                Exit Sub

            End If

            txt_DtEmissao_Fim.Text = txt_DtEmissao_Inicio.Text

        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub txt_DtEmissao_Fim_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Fim.GotFocus
        Call ComFocus(Me, txt_DtEmissao_Fim, "Data do Fim Estoque Mínimo/Máximo.", 0)
    End Sub
    Private Sub txt_DtEmissao_Fim_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Fim.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Fim, 1)
    End Sub
    Private Sub txt_DtEmissao_Fim_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Fim.KeyPress
        ' The end date takes the same character filter through Numeros as the start date.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
