' Compares coupon data read from a file with the coupon records already held by the system, and
' shows both sides in four grids. A search first checks the file path, printer serial and date
' labels. It then writes the file into temporary tables and runs the divergence check. Next it
' lists the current user's temporary coupons, and for the selected coupon it loads the file items,
' the system coupons and the system items, comparing each pair. Temporary rows are tied to a user
' through CD_USUARIO, and each grid relies on designer columns set up when the form loads.
Imports System.Reflection

Partial Public Class frm_Auditoria_MFD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole audit: it validates the input, builds the temporary data, lists it, and then
    ''' fills the dependent grids in a fixed order because each step reads what the one before
    ''' produced.
    ''' </summary>
    Private Sub Pesquisar()
        Try

            ' Each guard shows a message and returns before any data is written, so an incomplete
            ' selection never leaves half-built temporary tables.
            If Trim(txt_Caminho_Arquivo.Text) = "" Then
                MsgBox("Arquivo não localizado!", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            If Trim(lbl_Nr_Serie_Impressora.Text) = "" Then
                MsgBox("Impressora não localizada no arquivo/configurações!", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            If Trim(lbl_DtInicial.Text) = "" Or Trim(lbl_DtFinal.Text) = "" Then
                MsgBox("Data inválda para pesquisa!", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            Dim Mensagem As String = "Aguarde... lendo arquivo e gerando dados temporários."
            Atualizar_Menu_Status(Mensagem)

            ' Must come first, because both the coupon list below and the IN subquery in
            ' Pesquisar_Sistema read the rows this call writes to TMP_PDV_AUDITORIA_CAT.
            Gravar_Dados_MFD_Temporarios(txt_Caminho_Arquivo.Text)

            Loading_Inicia(False)

            Verificar_Divergencias_Dados_Temp_X_Sistema()

            Loading_Fim(False)

            Dim DtSet_Aux As DataSet = New DataSet
            Dim Bnd_Aux As BindingSource = New BindingSource
            Dim WhereCmd As String
            ' Coupon number 0 is excluded, and the CD_USUARIO filter keeps only the rows written
            ' for the current user out of the shared temporary table.
            WhereCmd = "NR_CUPOM > 0"


            WhereCmd += " AND CD_USUARIO = " & Codigo_Usuario
            Dim Cmd_Select As String = "SELECT * FROM dbo.TMP_PDV_AUDITORIA_CAT WHERE " & WhereCmd & " ORDER BY NR_CUPOM"

            sta_Info.Text = "Aguarde... Pesquisando Dados Temporários."
            Loading_Inicia(False)

            ' X_Pesquisou stays False while the grids are rebound and the dependent searches run,
            ' and it turns True only after they finish.
            X_Pesquisou = False
            Set_Data_Pesquisa(Cmd_Select, DtSet_Aux, "TMP_PDV_AUDITORIA_CAT", 0)
            Bnd_Aux.DataSource = DtSet_Aux
            Bnd_Aux.DataMember = DtSet_Aux.Tables("TMP_PDV_AUDITORIA_CAT").TableName
            ' Pesquisar_Sistema rebinds Nav_Bar later, so after a search that finds coupons the
            ' navigator moves through the system records, not the file records.
            Nav_Bar.BindingSource = Bnd_Aux
            dgv_Pesquisa.DataSource = Bnd_Aux

            ' With no temporary coupons, the detail grids are emptied instead of keeping the
            ' previous search's rows.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Não foram encontrados registros com divergência.", MsgBoxStyle.Information, My.Application.Info.Title)
                Limpar_Grids()
            Else
                dgv_Pesquisa.Focus()
                ' The empty argument is not numeric, so the items are taken for
                ' dgv_Pesquisa.CurrentRow, which the binding just set to the first coupon.
                Pesquisar_Itens("")
                ' The order matters: Comparar_ECF_X_Sistema needs both coupon grids filled, and
                ' Pesquisar_Itens_Sistema needs rows in dgv_Sistema before the item comparison.
                Pesquisar_Sistema()
                Comparar_ECF_X_Sistema()
                Pesquisar_Itens_Sistema(Linha_Selecionada)
                Comparar_ECF_X_Sistema_Itens()
                Setar_CheckBox()
            End If
            X_Pesquisou = True
            Loading_Fim(False)

            WhereCmd = String.Empty
            Cmd_Select = String.Empty

            sta_Info.Text = "Pronto."

        Catch ex As Exception
            ' MethodBase.GetCurrentMethod adds the failing method's name to the message passed to
            ' Trata_Erros. Every handler in this form uses the same pattern.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes 0 into X_CORRIGIR on every system row, so no coupon starts out marked for correction.
    ''' </summary>
    Private Sub Setar_CheckBox()
        For I As Integer = 0 To dgv_Sistema.RowCount - 1
            dgv_Sistema.Rows(I).Cells("X_CORRIGIR").Value = 0
        Next
    End Sub

    ''' <summary>
    ''' Nr_Linha chooses the coupon: a numeric string such as "3" reads NR_CUPOM from row 3 of
    ''' dgv_Pesquisa, and any other value, including the default "", uses the current row.
    ''' </summary>
    Private Sub Pesquisar_Itens(Optional Nr_Linha As String = "")
        Try
            Dim WhereCmd As String
            Dim Cmd_Select As String
            Dim DtSet_Aux As DataSet = New DataSet
            Dim Bnd_Aux As BindingSource = New BindingSource

            If IsNumeric(Nr_Linha) Then
                WhereCmd = "(NR_CUPOM_FISCAL = " & dgv_Pesquisa.Rows(Nr_Linha).Cells("NR_CUPOM").Value & ") "
            Else
                WhereCmd = "(NR_CUPOM_FISCAL = " & dgv_Pesquisa.CurrentRow.Cells("NR_CUPOM").Value & ") "
            End If

            ' Items are filtered both by coupon number and by the current user, the same way the
            ' coupon list is.
            WhereCmd += " AND (CD_USUARIO = " & Codigo_Usuario & ")"

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens Temporários."

            ' DoEvents lets the status label repaint before the query blocks the UI thread.
            Application.DoEvents()

            Set_Data_Pesquisa("SELECT * FROM dbo.TMP_PDV_AUDITORIA_CAT_ITENS WHERE " & WhereCmd & " ORDER BY NR_CUPOM_FISCAL, CD_ITEM", DtSet_Aux, "TMP_PDV_AUDITORIA_CAT_ITENS", 0)
            Bnd_Aux.DataSource = DtSet_Aux
            Bnd_Aux.DataMember = DtSet_Aux.Tables("TMP_PDV_AUDITORIA_CAT_ITENS").TableName
            dgv_Pesquisa_Itens.DataSource = Bnd_Aux

            WhereCmd = String.Empty
            Cmd_Select = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' RowCount is read once when each loop starts, and every pass removes row 0 while the rows
    ''' shift up. For example, 3 rows means three removals at index 0, which empties the grid.
    ''' </summary>
    Private Sub Limpar_Grids()
        For I As Integer = 0 To dgv_Pesquisa_Itens.RowCount - 1
            dgv_Pesquisa_Itens.Rows.RemoveAt(0)
        Next
        For I As Integer = 0 To dgv_Sistema.RowCount - 1
            dgv_Sistema.Rows.RemoveAt(0)
        Next
        For I As Integer = 0 To dgv_Sistema_Itens.RowCount - 1
            dgv_Sistema_Itens.Rows.RemoveAt(0)
        Next
    End Sub

    ''' <summary>
    ''' The three label checks repeat the guards in Pesquisar, but here they exit silently with no
    ''' message.
    ''' </summary>
    Private Sub Pesquisar_Sistema()
        Try
            If Trim(lbl_DtFinal.Text) = "" Then
                Exit Sub
            End If

            If Trim(lbl_DtInicial.Text) = "" Then
                Exit Sub
            End If

            If Trim(lbl_Nr_Serie_Impressora.Text) = "" Then
                Exit Sub
            End If

            ' Looks up the printer code by serial number, doubling single quotes so a serial that
            ' contains one stays a single SQL literal. An empty or non-numeric result means the
            ' serial is not configured.
            Dim Impressora As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_IMPRESSORA", "TBL_PDV_IMPRESSORAS", "NR_SERIE = '" & Replace(lbl_Nr_Serie_Impressora.Text, "'", "''") & "'", "", "")
            If Not IsNumeric(Impressora) Then
                MsgBox("Impressora não encontrada nas configurações.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            Dim WhereCmd As String
            Dim DtSet_Aux As DataSet = New DataSet
            Dim Bnd_Aux As BindingSource = New BindingSource

            WhereCmd = "NR_CUPOM_FISCAL > 0"
            WhereCmd += " AND CD_IMPRESSORA = " & Impressora
            ' The IN subquery limits system coupons to the numbers in the user's temporary file
            ' data, so this must run after the temporary tables are filled.
            WhereCmd += " AND NR_CUPOM_FISCAL IN (SELECT NR_CUPOM FROM dbo.TMP_PDV_AUDITORIA_CAT WHERE CD_USUARIO = " & Codigo_Usuario & ")"

            Dim Cmd_Select As String = "SELECT * FROM dbo.SEL_PDV WHERE " & WhereCmd & " ORDER BY NR_CUPOM_FISCAL"

            sta_Info.Text = "Aguarde... Pesquisando Dados do Sistema."
            Set_Data_Pesquisa(Cmd_Select, DtSet_Aux, "SEL_PDV", 0)
            Bnd_Aux.DataSource = DtSet_Aux
            Bnd_Aux.DataMember = DtSet_Aux.Tables("SEL_PDV").TableName
            Nav_Bar.BindingSource = Bnd_Aux
            dgv_Sistema.DataSource = Bnd_Aux

            If dgv_Sistema.RowCount = 0 Then
                MsgBox("Não foram encontrados registros com divergência.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Sistema.Focus()
            End If

            WhereCmd = String.Empty
            Cmd_Select = String.Empty

            sta_Info.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' linha must be a valid row index of dgv_Sistema. With no system row nothing is looked up;
    ''' another index out of range is reported through Trata_Erros.
    ''' </summary>
    Private Sub Pesquisar_Itens_Sistema(ByRef linha As Integer)
        Try
            If dgv_Sistema.RowCount = 0 Then Exit Sub
            Dim WhereCmd As String
            Dim Cmd_Select As String
            Dim DtSet_Aux As DataSet = New DataSet
            Dim Bnd_Aux As BindingSource = New BindingSource

            ' System items are keyed by the CD_PDV of the chosen dgv_Sistema row, not by the
            ' coupon number used for the file items.
            WhereCmd = "(CD_PDV = " & dgv_Sistema.Rows(linha).Cells("CD_PDV").Value & ") "

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens do Sistema."

            Application.DoEvents()

            ' Old item rows are removed before the new result is bound, using the same remove-at-0
            ' pattern as Limpar_Grids.
            If dgv_Sistema_Itens.RowCount > 0 Then
                For I As Integer = 0 To dgv_Sistema_Itens.RowCount - 1
                    dgv_Sistema_Itens.Rows.RemoveAt(0)
                Next
            End If

            Set_Data_Pesquisa("SELECT * FROM dbo.SEL_PDV_ITENS WHERE " & WhereCmd & " ORDER BY CD_ITEM, NR_CUPOM_FISCAL", DtSet_Aux, "SEL_PDV_ITENS", 0)
            Bnd_Aux.DataSource = DtSet_Aux
            Bnd_Aux.DataMember = DtSet_Aux.Tables("SEL_PDV_ITENS").TableName
            dgv_Sistema_Itens.DataSource = Bnd_Aux

            WhereCmd = String.Empty
            Cmd_Select = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Header cells are centred for codes, dates and flags and right-aligned for quantities and
    ''' amounts. Turning AutoGenerateColumns off means the SELECT * results fill only the designer
    ''' columns and add no extra ones.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Pesquisa.Columns("NR_SERIE_IMPRESSORA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_CUPOM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_CUPOM_FISCAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("VL_TOTAL_CUPOM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_ACRESCIMO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("DS_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.AutoGenerateColumns = False

            dgv_Pesquisa_Itens.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("CD_SITUACAO_TRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.Columns("VL_BASE_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("AL_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_DESCONTO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("VL_ACRESCIMO_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa_Itens.Columns("X_CANCELADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa_Itens.AutoGenerateColumns = False

            dgv_Sistema.Columns("NR_SERIE_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Sistema.Columns("NR_CUPOM_FISCAL_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Sistema.Columns("DT_CUPOM_FISCAL_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Sistema.Columns("VL_TOTAL_CUPOM_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Sistema.Columns("VL_DESCONTO_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Sistema.Columns("VL_ACRESCIMO_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Sistema.Columns("DS_STATUS_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Sistema.Columns("X_CORRIGIR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Sistema.AutoGenerateColumns = False

            dgv_Sistema_Itens.Columns("CD_ITEM_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Sistema_Itens.Columns("CD_MATERIAL_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Sistema_Itens.Columns("NR_QUANTIDADE_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Sistema_Itens.Columns("VL_UNITARIO_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Sistema_Itens.Columns("VL_TOTAL_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Sistema_Itens.Columns("DS_SITTRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Sistema_Itens.Columns("VL_BASE_ICMS_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Sistema_Itens.Columns("AL_ICMS_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Sistema_Itens.Columns("VL_DESCONTO_ITEM_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Sistema_Itens.Columns("VL_ACRESCIMO_ITEM_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Sistema_Itens.Columns("X_CANCELADO_S").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Sistema_Itens.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the shared frm_Nome and frm_Chamou values when the form closes.
    ''' </summary>
    Private Sub frm_Auditoria_MFD_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The key held in Cd_Pesquisar starts the same search as the button, unless Shift is held. The
    ''' form gets keys typed in child controls only when its KeyPreview is on.
    ''' </summary>
    Private Sub frm_Auditoria_MFD_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Auditoria_MFD_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' The typed character's code is compared with Keys.Escape, whose value 27 is the Esc
            ' character code, so pressing Esc closes the form.
            Dim KeyAscii As Integer = Asc(e.KeyChar)

            If KeyAscii = Keys.Escape Then
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Headers are aligned at Load, before any binding, so AutoGenerateColumns is already off when
    ''' the first search binds the data.
    ''' </summary>
    Private Sub frm_Auditoria_MFD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Alinha_Header()
    End Sub

    ''' <summary>
    ''' Runs once the form is first shown. It loads the images, the Nav_Bar tips and the saved form
    ''' settings.
    ''' </summary>
    Private Sub frm_Auditoria_MFD_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()

            Dicas_BarraMenu(Me, Nav_Bar)

            Carrega_Configuracoes_Formulario(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            Pesquisar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Formats the CPF/CNPJ with Formata_CNPJ_CPF, then looks up CD_ENTIDADE with quotes escaped. A
    ''' numeric result such as "123" returns 123, and an empty or non-numeric one returns 0. After
    ''' an exception the function returns the Integer default, 0.
    ''' </summary>
    Private Function Buscar_Codigo_Cliente(ByVal NrCpfCnpj As Object) As Integer
        Try
            NrCpfCnpj = Formata_CNPJ_CPF(Me, NrCpfCnpj)

            Dim Codigo_Cliente As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ENTIDADE", "TBL_ENTIDADES", "NR_CPFCNPJ = '" & Replace(CStr(NrCpfCnpj), "'", "''") & "'", "", "")

            Buscar_Codigo_Cliente = IIf(IsNumeric(Codigo_Cliente), Codigo_Cliente, 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

End Class
