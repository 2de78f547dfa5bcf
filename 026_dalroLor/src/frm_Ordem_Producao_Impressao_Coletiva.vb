' Lets the user filter production orders by entry date range, branch, entity (matched against
' CD_CLIENTE) and status, loads the matching rows from SEL_ORDEM_PRODUCAO into a grid, and prints
' a grouped report of the rows they select. Each filter box is checked when it loses focus by a
' lookup that fills the label beside it and can cancel the focus change. Carrega_Grid later reads
' the same text boxes directly and ANDs each usable value onto a base condition. Rows flow from
' Set_Data_Pesquisa into Ds_Pedidos, then through Bs_Pedidos to both the navigator bar and the
' grid. The search and exit buttons send the configured shortcut key, so the form's KeyDown
' handler runs the same code for clicks and keystrokes, while printing builds a selection formula
' from the selected rows.
Imports ADODB
Imports System.Data.OleDb
Public Class frm_Ordem_Producao_Impressao_Coletiva

    ''' <summary>
    ''' Permission recordset for this form and user, handed to Get_Permissao_Usuario on load and
    ''' opened with a client-side cursor in Get_Permissao_User_OLD.
    ''' </summary>
    Dim TbPermissoes As Recordset = New Recordset
    ''' <summary>
    ''' Holds one table named SEL_ORDEM_PRODUCAO; each search clears and refills this same instance,
    ''' so existing bindings keep pointing at it.
    ''' </summary>
    Dim Ds_Pedidos As DataSet = New DataSet
    ''' <summary>
    ''' Shared by nav_Bar and dgv_Pedidos, so moving the current row in either one moves it in the
    ''' other.
    ''' </summary>
    Dim Bs_Pedidos As BindingSource = New BindingSource
    Dim Dt_Adapter As OleDbDataAdapter
    Dim Ds_Tabela As DataTable
    Dim Linha_Atual As Integer

    ''' <summary>
    ''' Borrows the main form's image list for the navigator and the buttons, picking images by
    ''' fixed index; if an index is out of range the exception is reported and the images assigned
    ''' before it stay in place.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            ' The permission row is found by this form's Name and the logged-in user's code, so
            ' renaming the form changes which row matches.
            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" + Me.Name + "') AND (CD_CODUSUARIO = " + CStr(Codigo_Usuario) + ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = ""

            ' Reads the current (first) row only; when no row matches, ADO raises on field access,
            ' the catch reports it and the caption is left unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then Me.Text = Me.Text + " - SOMENTE LEITURA"

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the WHERE clause from the filter boxes on every search, reloads Ds_Pedidos and
    ''' rebinds the grid and navigator. For example, branch 2 and status 5 with no dates give
    ''' (CD_ENTRADA &gt; 0) AND (CD_FILIAL = 2) AND (CD_STATUS = 5).
    ''' </summary>
    Private Sub Carrega_Grid()

        Dim Texto_Pesquisa As String
        Dim Sql As String

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Pedidos."
            Application.DoEvents()

            Texto_Pesquisa = ""
            ' The always-true base condition lets every optional filter be appended with a leading
            ' AND, and with no filters the query is still valid.
            Texto_Pesquisa = "(CD_ENTRADA > 0)"

            ' The range is added only when both dates parse. Clearing the initial date also
            ' clears the final one (see its Validating), which drops the date filter. BETWEEN
            ' includes both bounds.
            If IsDate(txt_DtInicial_Entrada.Text) AndAlso IsDate(txt_DtFinal_Entrada.Text) Then
                ' Both dates are written as yyyy-MM-dd and converted with style 102, so the SQL
                ' text does not depend on how the boxes display dates.
                Texto_Pesquisa = Texto_Pesquisa + " AND " + "(DT_ENTRADA BETWEEN " + "CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial_Entrada.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal_Entrada.Text), "yyyy-MM-dd") + "', 102)" + ")"
            End If

            ' Empty or non-numeric text simply skips this filter, the same rule the Validating
            ' handlers use to clear the label.
            If IsNumeric(txt_Filial.Text) Then
                Texto_Pesquisa = Texto_Pesquisa + " AND " + "(CD_FILIAL = " + txt_Filial.Text + ")"
            End If

            If IsNumeric(txt_Entidade.Text) Then
                ' The entity box filters the CD_CLIENTE column of the view.
                Texto_Pesquisa = Texto_Pesquisa + " AND " + "(CD_CLIENTE = " + txt_Entidade.Text + ")"
            End If

            If IsNumeric(txt_Status.Text) Then
                Texto_Pesquisa = Texto_Pesquisa + " AND " + "(CD_STATUS = " + txt_Status.Text + ")"
            End If

            Call Loading_Inicia(False)

            ' Clear removes the rows but keeps the table, so the grid stays attached to the same
            ' table while it is refilled.
            Ds_Pedidos.Clear()

            ' The table name given here must match the one read back for DataMember below and the
            ' table named in Relatorio's selection formula.
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_ORDEM_PRODUCAO WHERE (" + Texto_Pesquisa + ")", Ds_Pedidos, "SEL_ORDEM_PRODUCAO", 0)

            ' Rebinding after each search points at the same DataSet and table, so the grid and
            ' navigator end up on one shared source.
            Bs_Pedidos.DataSource = Ds_Pedidos
            Bs_Pedidos.DataMember = Ds_Pedidos.Tables("SEL_ORDEM_PRODUCAO").TableName

            nav_Bar.BindingSource = Bs_Pedidos
            dgv_Pedidos.DataSource = Bs_Pedidos

            Call Loading_Fim(False)

            Sql = ""
            Texto_Pesquisa = ""

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Looks columns up by name while Load runs, before any data is bound, so these columns must
    ''' already exist on the grid; a missing name throws and the remaining alignments are skipped.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Pedidos.Columns("CD_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("DT_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pedidos.Columns("DS_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pedidos.Columns("VL_ORDEM_PRODUCAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With auto-generation off, binding the view later fills only the grid's existing
            ' columns instead of adding one per view field.
            dgv_Pedidos.AutoGenerateColumns = False

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Only updates the status bar text; it runs after the form is shown and after the fields are
    ''' cleared.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Dispatches the shortcut keys whose codes are held in Cd_Pesquisar, Cd_InfoTab and Cd_Sair;
    ''' each one fires only without Shift. Keys pressed in a focused child control reach this
    ''' form-level handler only when the form's KeyPreview is on.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Impressao_Coletiva_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try

            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                ' Handled is left False, so the key still reaches the other key handlers.
                e.Handled = False
                Call Carrega_Grid()
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ORDEM_PRODUCAO", "SEL_ORDEM_PRODUCAO")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Every key press at form level goes through Enter_Tab before any control-specific KeyPress
    ''' handling.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Impressao_Coletiva_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Prepares the form in order: permissions, menu tips, header alignment, images, saved
    ''' settings. The grid stays empty until the first search, because Carrega_Grid is not called
    ''' here.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Impressao_Coletiva_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Try

            Linha_Atual = 999
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Filial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.GotFocus

        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.LostFocus

        Call SemFocus(Me, txt_Filial, 1)

    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress

        ' Each typed character is replaced by whatever NumerosP returns for its code, so that
        ' function decides which keys reach the branch box; the date and status boxes use Numeros
        ' instead.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            ' The Cd_Campo_Pesq key opens the same branch lookup as the button next to the box.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Checks a typed branch code against the current company's branches and shows its name in
    ''' lbl_Filial.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' When the text equals txt_DescCampo, validation is skipped and the label and error
            ' icon are left as they are.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbLoc As Recordset = New Recordset
                Dim Sql As String

                With TbLoc

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The lookup is limited to Codigo_Empresa, so a branch code that exists only
                    ' under another company is reported as not found.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " + txt_Filial.Text + " AND CD_EMPRESA = " + CStr(Codigo_Empresa)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLoc, Sql)

                    Sql = ""

                    ' RecordCount is reliable here because the cursor is client-side; a
                    ' server-side ADO cursor can report -1.
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the box until the code is found or the text is
                        ' made non-numeric.
                        e.Cancel = True

                    Else

                        lbl_Filial.Text = CStr(.Fields("DS_FILIAL").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    TbLoc = Nothing

                End With

            Else

                ' Empty or non-numeric text clears the name and the error icon, and Carrega_Grid
                ' will then ignore the branch filter.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Filial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Filial.Click

        Try

            frm_Nome = Me.Name
            ' frm_Nome is set to this form's name just before the branch lookup opens.
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Entidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.GotFocus

        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)

    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Entidade.LostFocus

        Call SemFocus(Me, txt_Entidade, 1)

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

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the branch check, for entity codes, filling lbl_Entidade with DS_ENTIDADE.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Try

            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim TbLoc As Recordset = New Recordset
                Dim Sql As String

                With TbLoc

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Unlike the branch lookup, this query is not limited to the current company.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " + txt_Entidade.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLoc, Sql)

                    Sql = ""

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Entidade.Text = CStr(.Fields("DS_ENTIDADE").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    TbLoc = Nothing

                End With

            Else

                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles btn_Entidade.Click

        Try

            frm_Nome = Me.Name
            ' The entity lookup is opened with "frm_Clientes", in line with the grid filtering on
            ' CD_CLIENTE.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Ordem_Producao_Impressao_Coletiva_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Try

            ' Saved form settings are applied a second time here, now that the form is visible.
            Call Carrega_Configuracoes_Formulario(Me)
            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Sends the key described for Cd_Pesquisar, wrapped in braces, so the click ends up in
    ''' KeyDown's search branch once this handler has returned.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Limpar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Limpar.Click

        Try

            Call Type_Cast(Me)
            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Builds an OR formula from the first cell of every selected row and opens the grouped report.
    ''' For example, if the rows with entries 10 and 12 are selected, the formula is
    ''' {SEL_ORDEM_PRODUCAO.CD_ENTRADA} = 10 OR {SEL_ORDEM_PRODUCAO.CD_ENTRADA} = 12. This relies on
    ''' column 0 holding CD_ENTRADA.
    ''' </summary>
    Private Sub Relatorio()

        Try

            ' With an empty grid the method returns without showing any message.
            If dgv_Pedidos.RowCount <= 0 Then Exit Sub
            Dim Selecionado As Boolean = False
            Dim Cnt As Integer = 0
            ' Resetting the shared formula stops a previous print's selection from being reused.
            Ds_Formula_Relatorio = ""

            For Cnt = 0 To dgv_Pedidos.RowCount - 1
                If dgv_Pedidos.Rows(Cnt).Selected = True Then
                    If Ds_Formula_Relatorio = "" Then
                        ' The & operator turns the cell value into text, so numeric entry codes
                        ' join the formula string directly.
                        Ds_Formula_Relatorio = "{SEL_ORDEM_PRODUCAO.CD_ENTRADA} = " & dgv_Pedidos.Rows(Cnt).Cells(0).Value
                    Else
                        Ds_Formula_Relatorio = Ds_Formula_Relatorio + " OR " + "{SEL_ORDEM_PRODUCAO.CD_ENTRADA} = " & dgv_Pedidos.Rows(Cnt).Cells(0).Value
                    End If
                End If
            Next

            ' Decides between printing and the "nothing to print" warning; it is true exactly when
            ' the formula above is non-empty.
            For Cnt = 0 To dgv_Pedidos.RowCount - 1
                If dgv_Pedidos.Rows(Cnt).Selected = True Then
                    Selecionado = True
                End If
            Next

            If Selecionado = True Then
                frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
                Application.DoEvents()
                ' The print settings dialog comes first; the formula is left in
                ' Ds_Formula_Relatorio for the report step rather than passed as an argument.
                Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
                Call Centra_Relatorio("rel_Ordem_Producao_Agrupado.lay", "DADOS DA ORDEM DE PRODUÇÃO.", "Relatório de Ordem de Produção", Nothing, "", 0)
            Else
                MsgBox("Nenhum Pedido a Imprimir.", MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Exclamation + vbOKOnly, My.Application.Info.Title)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Row selection, not a checkbox column, is what Relatorio reads, so selecting every row here
    ''' marks them all for printing.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Todos.Click

        Try

            Dim Cnt As Integer = 0

            frm_Principal.st_Status.Text = "Aguarde... Marcando Todos os Pedidos."
            Application.DoEvents()

            For Cnt = 0 To dgv_Pedidos.RowCount - 1
                dgv_Pedidos.Rows(Cnt).Selected = True
            Next

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Clearing every row's selection makes Relatorio show the "nothing to print" warning.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As System.Object, e As System.EventArgs) Handles btn_Nenhum.Click

        Try

            Dim Cnt As Integer = 0

            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos os Pedidos."
            Application.DoEvents()

            For Cnt = 0 To dgv_Pedidos.RowCount - 1
                dgv_Pedidos.Rows(Cnt).Selected = False
            Next

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtInicial_Emissao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial_Entrada.GotFocus

        Call ComFocus(Me, txt_DtInicial_Entrada, "Data de Emissão Inicial.", 0)

    End Sub

    Private Sub txt_DtInicial_Emissao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicial_Entrada.LostFocus

        Call SemFocus(Me, txt_DtInicial_Entrada, 1)

    End Sub

    Private Sub txt_DtInicial_Emissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial_Entrada.KeyPress

        ' Date keystrokes go through Numeros, unlike the branch and entity boxes, which use
        ' NumerosP.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Format_Data both checks and reformats the typed initial date; when it fails, focus stays in
    ''' the box. When it succeeds, the final date is overwritten with the initial one.
    ''' </summary>
    Private Sub txt_DtInicial_Emissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial_Entrada.Validating

        Try

            If Trim(txt_DtInicial_Entrada.Text) <> "" Then
                If Not Format_Data(txt_DtInicial_Entrada, txt_DtInicial_Entrada.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' Copying the initial date makes the default range a single day, with BETWEEN
                    ' using the same value for both bounds.
                    txt_DtFinal_Entrada.Text = txt_DtInicial_Entrada.Text
                End If

            Else

                ' Clearing the initial date also clears the final one. Carrega_Grid needs both
                ' dates, so this removes the date filter entirely.
                txt_DtFinal_Entrada.Text = ""

            End If

            ' Clears the error icons on both boxes, including a "final before initial" message set
            ' by the final date's handler.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Entrada, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Entrada, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtFinal_Emissao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal_Entrada.GotFocus

        Call ComFocus(Me, txt_DtFinal_Entrada, "Data de Emissão Final.", 0)

    End Sub

    Private Sub txt_DtFinal_Emissao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFinal_Entrada.LostFocus

        Call SemFocus(Me, txt_DtFinal_Entrada, 1)

    End Sub

    Private Sub txt_DtFinal_Emissao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal_Entrada.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Checks the final date with Format_Data and compares it with the initial date when that one
    ''' parses.
    ''' </summary>
    Private Sub txt_DtFinal_Emissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal_Entrada.Validating

        Try

            If Trim(txt_DtFinal_Entrada.Text) <> "" Then

                If Not Format_Data(txt_DtFinal_Entrada, txt_DtFinal_Entrada.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else

                    ' A reversed range only gets an error icon and focus is not held, so a search
                    ' can still run; BETWEEN with its bounds reversed matches no rows.
                    If IsDate(txt_DtInicial_Entrada.Text) AndAlso CDate(txt_DtFinal_Entrada.Text) < CDate(txt_DtInicial_Entrada.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Entrada, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Entrada, "", ErrorIconAlignment.MiddleLeft)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Entrada, "", ErrorIconAlignment.MiddleLeft)
                    End If

                End If

            Else

                ' An empty final box is refilled with the initial box's text, which may itself be
                ' empty.
                If Not IsDate(txt_DtFinal_Entrada.Text) Then txt_DtFinal_Entrada.Text = txt_DtInicial_Entrada.Text

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Unlike search and exit, printing calls Relatorio directly instead of going through a
    ''' shortcut key.
    ''' </summary>
    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            Call Relatorio()

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Status_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Status.GotFocus

        Call ComFocus(Me, txt_Status, "Código do Status.", 0)

    End Sub

    Private Sub txt_Status_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Status.LostFocus

        Call SemFocus(Me, txt_Status, 1)

    End Sub

    Private Sub txt_Status_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Status.KeyDown

        Try

            ' The Cd_Campo_Pesq key opens the status lookup, just as the branch and entity boxes
            ' do.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Status_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Status_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Status.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same flow as the branch check, for status codes, filling lbl_Status with DS_STATUS.
    ''' </summary>
    Private Sub txt_Status_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Status.Validating

        Try

            If txt_Status.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Status.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()

                Dim TbLoc As Recordset = New Recordset
                Dim Sql As String

                With TbLoc

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Status codes are looked up in TBL_STATUS_GLOBAL with no company filter.
                    Sql = "SELECT DS_STATUS FROM DBO.TBL_STATUS_GLOBAL WHERE CD_STATUS = " + txt_Status.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLoc, Sql)

                    Sql = ""

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus here until a known status code is entered or the
                        ' box is cleared.
                        e.Cancel = True

                    Else

                        lbl_Status.Text = CStr(.Fields("DS_STATUS").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    TbLoc = Nothing

                End With

            Else

                lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Status, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Status_Click(sender As System.Object, e As System.EventArgs) Handles btn_Status.Click

        Try

            frm_Nome = Me.Name
            ' The status lookup is opened with "frm_Status_Global", after frm_Nome is set to this
            ' form's name.
            Call Centra_Pesquisa(frm_PesqStatus_Global, "frm_Status_Global", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
