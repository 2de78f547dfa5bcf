' Manages the items of one grade: it loads them into a grid through a query, normalizes and
' formats the numeric rate and margin boxes, and drives the form's lifecycle. Load sets
' permissions, toolbar hints and ADODB recordset connections, then calls Novo(0). Shown aligns the
' grid headers, loads the header data and loads the item grid, unless the form was opened from
' another form with a searched code. All actions meet in the form's KeyDown handler, which
' dispatches on the configurable Cd_* key codes. Each toolbar button only sends its key there
' through SendKeys. Closing asks whether to save pending edits, and FormClosed closes the
' recordsets.
Imports System.ComponentModel

Partial Public Class frm_Grade_Tributaria_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in two passes. The first replaces any non-numeric text with 0, so the later CDbl calls
    ''' cannot fail on that text. The second rewrites each box with its display format. Some boxes
    ''' go through CDbl before formatting and others are formatted from their text.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status label repaint before the rest of the work runs on the UI
            ' thread.
            Application.DoEvents()

            ' The Integer 0 becomes the text "0" by implicit conversion.
            If Not IsNumeric(txt_Aliquota_ICMS.Text) Then
                txt_Aliquota_ICMS.Text = 0
            End If
            If Not IsNumeric(txt_Aliquota_ICMSST.Text) Then
                txt_Aliquota_ICMSST.Text = 0
            End If
            If Not IsNumeric(txt_VlPauta.Text) Then
                txt_VlPauta.Text = 0
            End If
            If Not IsNumeric(txt_PrICMS_Lucro.Text) Then
                txt_PrICMS_Lucro.Text = 0
            End If
            If Not IsNumeric(txt_NrMargem_Lucro.Text) Then
                txt_NrMargem_Lucro.Text = 0
            End If
            If Not IsNumeric(txt_PrMargem_ST.Text) Then
                txt_PrMargem_ST.Text = 0
            End If
            If Not IsNumeric(txt_PrMargem_ST_Ajustavel.Text) Then
                txt_PrMargem_ST_Ajustavel.Text = 0
            End If
            If Not IsNumeric(txt_PrRed_ICMS.Text) Then
                txt_PrRed_ICMS.Text = 0
            End If
            If Not IsNumeric(txt_PrRed_ICMSST.Text) Then
                txt_PrRed_ICMSST.Text = 0
            End If
            If Not IsNumeric(txt_Aliquota_PIS.Text) Then
                txt_Aliquota_PIS.Text = 0
            End If
            If Not IsNumeric(txt_Aliquota_COFINS.Text) Then
                txt_Aliquota_COFINS.Text = 0
            End If
            If Not IsNumeric(txtIcmsComplementar.Text) Then
                txtIcmsComplementar.Text = 0
            End If


            ' Must come after the normalization pass. Example: "abc" in txt_VlPauta becomes "0"
            ' and then "0.0000". 1234.5 with "#,####0.0000" gives four decimals with grouping,
            ' shown as "1,234.5000" under a culture that uses a comma for grouping and a dot for
            ' decimals.
            txt_Aliquota_COFINS.Text = Format(txt_Aliquota_COFINS.Text, "Standard")
            txt_Aliquota_PIS.Text = Format(txt_Aliquota_PIS.Text, "Standard")

            txt_VlPauta.Text = Format(CDbl(txt_VlPauta.Text), "#,####0.0000")
            txt_PrICMS_Lucro.Text = Format(CDbl(txt_PrICMS_Lucro.Text), "Standard")
            txt_NrMargem_Lucro.Text = Format(CDbl(txt_NrMargem_Lucro.Text), "#,####0.0000")
            txt_PrMargem_ST.Text = Format(CDbl(txt_PrMargem_ST.Text), "Standard")
            txt_PrMargem_ST_Ajustavel.Text = Format(CDbl(txt_PrMargem_ST_Ajustavel.Text), "Standard")
            txt_PrRed_ICMS.Text = Format(CDbl(txt_PrRed_ICMS.Text), "#,####0.0000")
            txt_PrRed_ICMSST.Text = Format(CDbl(txt_PrRed_ICMSST.Text), "#,####0.0000")
            txt_Aliquota_ICMS.Text = Format(txt_Aliquota_ICMS.Text, "Standard")
            txt_Aliquota_ICMSST.Text = Format(txt_Aliquota_ICMSST.Text, "Standard")
            txtIcmsComplementar.Text = Format(CDbl(txtIcmsComplementar.Text), "#,####0.0000")
            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Every handler here reports errors the same way: the message, then the failing
            ' method's name from reflection, with the form's name as the source.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the item grid for the grade code in ed_Grade. Val keeps the concatenated SQL
    ''' numeric: "12abc" gives 12, and empty or non-numeric text gives 0.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Ds_Itens As New DataSet
            Dim Bs_Itens As New BindingSource

            Dim strSQL As String = "SELECT * FROM DBO.SEL_GRADE_TRIBUTARIA_ITENS WHERE (CD_GRADE = " & Val(ed_Grade.Text) & ") ORDER BY DS_UF"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)
            ' Set_Data_Pesquisa fills Ds_Itens under the table name that the BindingSource's
            ' DataMember reads back below.
            Set_Data_Pesquisa(strSQL, Ds_Itens, "SEL_GRADE_TRIBUTARIA_ITENS", 0)

            With Bs_Itens
                .DataSource = Ds_Itens
                .DataMember = Ds_Itens.Tables("SEL_GRADE_TRIBUTARIA_ITENS").TableName
            End With

            ' The navigator and the grid share one BindingSource, so moving in either changes the
            ' same current row.
            Nav_Bar.BindingSource = Bs_Itens

            dgv_Detalhamento.DataSource = Bs_Itens

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Linha_Atual and iTopRow restore the earlier selection and scroll position after
                ' a reload. Linha_Atual must be below the new RowCount; otherwise the Rows indexer
                ' throws and the Catch handles it. Row 0 is deselected first so only the restored
                ' row stays selected.
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If
            Loading_Fim(False)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up columns by name, so each named column must already exist in the grid. Shown calls
    ''' this before the grid is bound. A missing name throws, and the remaining alignments are
    ''' skipped. Code columns are centered and numeric columns are right-aligned.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.Columns("DS_UF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_CME_SAIDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_CME_ENTRADA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_CLASSIFICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("AL_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("AL_COFINS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("AL_PIS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("AL_ICMS_SUBST").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_PAUTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("AL_ICMS_MARGEM_LUCRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_PERCENTUAL_RED_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_MARGEM_SITUACAO_TRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_MARGEM_LUCRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_PERCENTUAL_ICMS_COMPLEMENTAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With auto-generation off, binding fills only the columns that already exist instead
            ' of adding one per query field.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each recordset is closed only when its State reports it open, then released. Libera_Form
    ''' runs last.
    ''' </summary>
    Private Sub frm_Grade_Tributaria_Itens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbValorPautaItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbValorPautaItens.Close()
            TbValorPautaItens = Nothing
            If TbValorPauta_Total.State = ADODB.ObjectStateEnum.adStateOpen Then TbValorPauta_Total.Close()
            TbValorPauta_Total = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each branch fires only without Shift, so Shift combinations of the same keys do nothing
    ''' here. The toolbar buttons reach these branches through SendKeys.
    ''' </summary>
    Private Sub frm_Grade_Tributaria_Itens_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And Not e.Shift Then
                e.Handled = False
                If txt_UF.Enabled = True Then txt_UF.Focus()
                Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And Not e.Shift Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And Not e.Shift Then
                e.Handled = False
                ' Before searching, an edit in progress (a user allowed to alter, with btn_Editar
                ' disabled) on a record that Verifica_Localizar finds by lbl_ID offers to save.
                ' DefaultButton2 makes No the default answer.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If Verifica_Localizar(lbl_ID.Text, "TBL_GRADE_TRIBUTARIA_ITENS", "CD_ID", 0) Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If
                ' When this returns True the search is abandoned, so the form stays on the current
                ' record.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If
                ' frm_Nome records this form as the caller before the search form is centered and
                ' Localizar runs.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqGrade_Tributaria_Itens, "frm_Grade_Tributaria_Itens", False, False)
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And Not e.Shift Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And Not e.Shift Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And Not e.Shift Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And Not e.Shift Then
                e.Handled = False
                If txt_UF.Enabled = True Then txt_UF.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And Not e.Shift Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_GRADE_TRIBUTARIA_ITENS", "SEL_GRADE_TRIBUTARIA_ITENS")
            ElseIf e.KeyCode = Cd_Sair And Not e.Shift Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Grade_Tributaria_Itens_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Grade_Tributaria_Itens_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When another form opened this one (frm_Nome "CHAMOU_CADASTRO") with a positive
            ' Codigo_Pesquisado, only Localizar runs. Header alignment, header load, grid load and
            ' maximizing are skipped on that path.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select
            ' Headers are aligned before binding. The grid load filters on whatever ed_Grade holds
            ' once Carrega_Dados_Cabecalho has run.
            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Grade_Tributaria_Itens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Executa função que seta as permissoes do usuario logado para este formulário.
            Get_Permissao_Usuario(TbPermissoes, Me)
            ' Seta as Mensagens da "Fita de Botões da Barra de Menu".
            Dicas_BarraMenu(Me, Nav_Bar)
            ' Carrega os ícones da Fita de Botões da Barra de Menu.
            Carrega_Imagens()
            'Carrega configurações do formulário para o cadastro que o chamou.
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' Both recordsets get the shared connection and a client-side cursor before anything
            ' opens them.
            TbValorPautaItens.ActiveConnection = ConexaoBd.CnBanco
            TbValorPautaItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbValorPauta_Total.ActiveConnection = ConexaoBd.CnBanco
            TbValorPauta_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' The form starts in the new-record state.
            Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Grade_Tributaria_Itens_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users allowed to alter are asked anything. A disabled btn_Editar is taken as an
            ' edit in progress.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' OkCancel (1) plus AbortRetryIgnore (2) add up to the YesNoCancel value (3),
                    ' which is why the cases test Cancel, Yes and No. DefaultButton3 makes Cancel
                    ' the default.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                        Case vbCancel
                            ' Cancel keeps the form open and skips the error check below.
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' On the No path, when the MDI parent is closing, the form is disposed
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Runs after any save, so error marks left by Gravar cancel the close and keep the
                ' form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button turns its shortcut code into a key name and sends it in braces. The
    ''' click then runs the same KeyDown branch as the key itself.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlPauta_GotFocus(sender As Object, e As EventArgs) Handles txt_VlPauta.GotFocus
        ' ComFocus and SemFocus are paired on GotFocus and LostFocus for each box, and receive the
        ' hint text shown while the box has focus.
        ComFocus(Me, txt_VlPauta, "Informe o Valor de Pauta.", 0)
    End Sub
    Private Sub txt_VlPauta_LostFocus(sender As Object, e As EventArgs) Handles txt_VlPauta.LostFocus
        SemFocus(Me, txt_VlPauta, 1)
    End Sub
    ''' <summary>
    ''' Shared by txt_VlPauta and txtIcmsComplementar. The typed character is replaced by the code
    ''' that NumerosD returns for it, given the active box's current text.
    ''' </summary>
    Private Sub txt_VlPauta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlPauta.KeyPress, txtIcmsComplementar.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub
    Private Sub txt_VlPauta_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlPauta.Validating
        Try
            ' Text equal to txt_DescCampo skips validation and formatting.
            If txt_VlPauta.Text = txt_DescCampo Then Exit Sub

            ' A positive value clears this field's error mark. Non-empty text that cannot be
            ' converted throws here, and Formata_Campos is then skipped.
            If txt_VlPauta.Text <> vbNullString AndAlso CDbl(txt_VlPauta.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlPauta, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Reformats every numeric box, not only this one.
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_UF_GotFocus(sender As Object, e As EventArgs) Handles txt_UF.GotFocus
        ComFocus(Me, txt_UF, "Código do Estado/UF.", 1)
    End Sub
    Private Sub txt_UF_LostFocus(sender As Object, e As EventArgs) Handles txt_UF.LostFocus
        SemFocus(Me, txt_UF, 1)
    End Sub
    Private Sub txt_UF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_UF.KeyDown
        Try
            ' The field's search key opens the UF lookup through the same handler as its button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_UF_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_UF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UF.KeyPress
        ' Each typed character is replaced by the code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
