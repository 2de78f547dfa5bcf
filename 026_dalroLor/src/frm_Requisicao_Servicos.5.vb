' Handles events for a service requisition form: service and technician code lookups, toolbar
' buttons, input filtering on the numeric, time and note fields, the detail grid and links to
' other forms. The two code lookups follow the same path: skip the check when the box equals
' Variaveis.txt_DescCampo, query through ConexaoBd.CnBanco with a client-side ADO recordset, fill
' the labels from the first row, and cancel validation only when no row matches. Toolbar buttons
' act only by sending a key through SendKeys. Other forms are opened after module-wide Variaveis
' fields such as frm_Nome, frm_Chamou and Codigo_Pesquisado are set, so those assignments must
' come before the form is shown. After a link opens a register form, the validation handler is
' called directly to refresh the labels.
Imports ADODB
Imports System.ComponentModel
Imports System.Globalization
Imports System.Math
Imports System.Windows.Forms.VisualStyles
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Requisicao_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the service code. Blank input sets the error and clears the description but does
    ''' not cancel. Non-numeric input resets the description, the unit and the unit price ("0,00")
    ''' without cancelling. Only a numeric code that matches no row sets e.Cancel, which keeps focus
    ''' in the box.
    ''' </summary>
    Private Sub txt_Servico_Validating(sender As Object, e As CancelEventArgs)

        Dim rc As Recordset = Nothing
        Try

            ' Focus can leave a blank field; the error icon stays as a marker.
            If txt_Servico.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Servico.Text = ""
                Exit Sub
            Else
                ' Text equal to Variaveis.txt_DescCampo skips every check and leaves the labels
                ' and the error provider unchanged.
                If txt_Servico.Text = Variaveis.txt_DescCampo Then
                    Exit Sub
                End If
                If IsNumeric(txt_Servico.Text) = True Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviço."
                    ' DoEvents lets the status-bar text repaint before the blocking query runs.
                    Application.DoEvents()

                    rc = New Recordset
                    Dim Ssql As String

                    With rc
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' With a client-side cursor, ADO reports the real RecordCount, and the
                        ' zero check below depends on it.
                        .CursorLocation = CursorLocationEnum.adUseClient

                    End With

                    ' CDec parses with the current culture and the invariant ToString writes a
                    ' period separator, so the SQL literal is culture-neutral: "12,5" typed under
                    ' a comma culture becomes 12.5 in the query.
                    Dim Cd_Servico As String = CDec(txt_Servico.Text).ToString(CultureInfo.InvariantCulture)
                    ' Doubling apostrophes keeps the filial code inside the quoted literals of the
                    ' LIKE patterns.
                    Dim Cd_Filial As String = Replace(CStr(Variaveis.Codigo_Filial), "'", "''")

                    ' A service is accepted when it has no filial, when its filial equals this
                    ' one, or when this filial code appears next to a semicolon. For a
                    ' CD_FILIAL_MATERIAL of '1;3' and filial 3, the '%;3' pattern matches.
                    Ssql = "SELECT CD_MATERIAL, DS_MATERIAL AS DS_SERVICO, DS_ABREVIATURA, VL_VENDA FROM DBO.SEL_MATERIAIS " &
                           "WHERE X_SERVICO = 1 AND CD_MATERIAL = " & Cd_Servico & " AND (X_ATIVO = 1) " &
                           "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Cd_Filial & "' OR CD_FILIAL_MATERIAL LIKE '%;" & Cd_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Cd_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Cd_Filial & ";%')"

                    ' Abrir_RecordSet receives the method and form names along with the recordset
                    ' and SQL. The SQL text is discarded once the recordset is open.
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rc, Ssql)
                    Ssql = String.Empty

                    ' Cancelling here keeps the user in the field until a valid service is
                    ' entered.
                    If rc.RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the current (first) row is read. The price value is assigned
                        ' directly to the text box.
                        lbl_Servico.Text = rc.Fields("DS_SERVICO").Value
                        lbl_Unidade.Text = rc.Fields("DS_ABREVIATURA").Value
                        txt_VlUnitario.Text = rc.Fields("VL_VENDA").Value
                        ' An empty message removes the error icon that an earlier failed
                        ' validation may have set.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The normal path closes rc and sets it to Nothing, so Fechar_Recordset in
                    ' Finally gets Nothing. If an exception stops the query part-way, Finally gets
                    ' the still-open recordset instead.
                    rc.Close()
                    rc = Nothing
                Else
                    lbl_Servico.Text = ""
                    lbl_Unidade.Text = ""
                    txt_VlUnitario.Text = "0,00"
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Código do Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch Ex As Exception
            ' Trata_Erros receives the exception message with this method's name appended on a new
            ' line.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(rc)
        End Try

    End Sub
    ''' <summary>
    ''' Each toolbar button builds a SendKeys string from the key description that
    ''' Busca_Descricao_Tecla returns for a configured code. The braces are SendKeys syntax, so a
    ''' description such as F2 becomes "{F2}", and clicking does the same as pressing that key.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Variaveis.frm_Chamou is set before the key is sent, so it already names this form when the
    ''' key is processed.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click

        Try

            Variaveis.frm_Chamou = Me.Name

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' ComFocus and SemFocus run as a pair on each field. ComFocus receives the hint text and a
    ''' control type, and SemFocus receives nao_tem.
    ''' </summary>
    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.GotFocus

        Call Procedures.ComFocus(Me, txt_VlUnitario, "Valor Unitário.", Procedures.Tipo_Controle.decimal_normal)

    End Sub

    Private Sub txt_VlUnitario_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlUnitario.KeyDown

    End Sub

    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' Funcoes.NumerosD receives the typed character code and the current text of the focused
        ' control, and returns the character code to keep, which replaces the keystroke. The
        ' active control is the text box that raised the event.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.LostFocus

        Call Procedures.SemFocus(Me, txt_VlUnitario, Procedures.Tipo_Controle.nao_tem)

    End Sub

    Private Sub txt_VlUnitario_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlUnitario.Validating

        Try
            If txt_VlUnitario.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' The string is compared to 0 by late-bound numeric conversion. Only a positive value
            ' clears the error, and zero or negative keeps any existing icon. Text that cannot be
            ' converted raises an exception, which reaches the Catch. Formata_Campos runs
            ' afterwards in every non-exception case.
            If txt_VlUnitario.Text > 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus

        Call Procedures.ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", Procedures.Tipo_Controle.decimal_normal)

    End Sub


    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus

        Call Procedures.SemFocus(Me, txt_NrQuantidade, Procedures.Tipo_Controle.nao_tem)

    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade.Validating

        Try
            If txt_NrQuantidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Same rule as the unit price: only a positive quantity clears the error before
            ' Formata_Campos runs.
            If txt_NrQuantidade.Text > 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' These handlers give ed_VlTotal the same hint, decimal key filter and formatting as the other
    ''' value fields, but without the positive-value check.
    ''' </summary>
    Private Sub txt_VlTotal_GotFocus(sender As Object, e As EventArgs)

        Call Procedures.ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", Procedures.Tipo_Controle.decimal_normal)

    End Sub

    Private Sub txt_VlTotal_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTotal_LostFocus(sender As Object, e As EventArgs)

        Call Procedures.SemFocus(Me, ed_VlTotal, Procedures.Tipo_Controle.nao_tem)

    End Sub

    Private Sub txt_VlTotal_Validating(sender As Object, e As CancelEventArgs)

        Try
            If ed_VlTotal.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the product search, just as clicking
    ''' btn_Produto does.
    ''' </summary>
    Private Sub txt_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Servico.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The scroll position is taken before anything else, so it can be restored after Localizar
    ''' reloads the record for the clicked item. The selection is then moved back to the first cell
    ''' of the same row index. An empty grid exits before CurrentRow is read.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The CD_ITEM value is passed to Localizar through the shared
            ' Variaveis.Codigo_Pesquisado.
            Variaveis.Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()

            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the service register modally with the shared variables set. Codigo_Pesquisado is
    ''' written only for a numeric code; otherwise it keeps its previous value. Once the modal form
    ''' returns, the box is checked again: the text equal to txt_DescCampo restores the saved error,
    ''' and a numeric code is validated again.
    ''' </summary>
    Private Sub lkb_Servico_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Servico.LinkClicked

        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name

        If IsNumeric(txt_Servico.Text) = True Then
            Variaveis.Codigo_Pesquisado = txt_Servico.Text
        End If
        ' The current error text is saved so the code below can restore it if the box equals
        ' txt_DescCampo after the modal form closes.
        Variaveis.txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Servico))

        Call CentraMDIFilho_Modal(frm_Servicos)

        If txt_Servico.Text = Variaveis.txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, Variaveis.txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        Else
            If IsNumeric(txt_Servico.Text) = True Then
                ' A new CancelEventArgs is used, and its Cancel result is ignored, so a failed
                ' lookup here only shows the error and does not block focus.
                Dim e1 As New CancelEventArgs
                Call txt_Servico_Validating(Me, e1)
                txt_Servico.Focus()
            End If
        End If

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change-log search opens only when lbl_ID holds a numeric value.
        If IsNumeric(lbl_ID.Text) = True Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub txt_Hora_Inicio_GotFocus(sender As Object, e As EventArgs) Handles txt_Hora_Inicio.GotFocus

        Call Procedures.ComFocus(Me, txt_Hora_Inicio, "Hora de Início do Serviço.", Procedures.Tipo_Controle.decimal_normal)

    End Sub

    Private Sub txt_Hora_Inicio_LostFocus(sender As Object, e As EventArgs) Handles txt_Hora_Inicio.LostFocus

        Call Procedures.SemFocus(Me, txt_Hora_Inicio, Procedures.Tipo_Controle.nao_tem)

    End Sub

    Private Sub txt_Hora_Inicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Hora_Inicio.KeyPress
        ' Funcoes.Numeros filters by character code alone and, unlike NumerosD, receives no
        ' current text.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Hora_Inicio_Validating(sender As Object, e As CancelEventArgs) Handles txt_Hora_Inicio.Validating

        Try
            If txt_Hora_Inicio.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Validating either time field clears X_Calculou_Horas before the format check, even
            ' when the check then fails.
            X_Calculou_Horas = False

            If Trim(txt_Hora_Inicio.Text) <> "" Then
                ' Funcoes.Format_Hora receives the box and its text. A False result cancels
                ' validation and exits, so Formata_Campos is skipped for the start time.
                If Funcoes.Format_Hora(txt_Hora_Inicio, txt_Hora_Inicio.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                ' A blank start time clears its error icon. A blank end time below leaves the
                ' provider untouched.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Hora_Inicio, "", ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_HrFim_GotFocus(sender As Object, e As EventArgs) Handles txt_HrFim.GotFocus

        Call Procedures.ComFocus(Me, txt_HrFim, "Hora Fim do Serviço.", Procedures.Tipo_Controle.decimal_normal)

    End Sub


    Private Sub txt_HrFim_LostFocus(sender As Object, e As EventArgs) Handles txt_HrFim.LostFocus

        Call Procedures.SemFocus(Me, txt_HrFim, Procedures.Tipo_Controle.nao_tem)

    End Sub

    Private Sub txt_HrFim_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_HrFim.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_HrFim_Validating(sender As Object, e As CancelEventArgs) Handles txt_HrFim.Validating

        Try
            If txt_HrFim.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            X_Calculou_Horas = False
            If Trim(txt_HrFim.Text) <> "" Then
                ' Unlike the start time, a failed end time still falls through to Formata_Campos
                ' after setting Cancel.
                If Funcoes.Format_Hora(txt_HrFim, txt_HrFim.Text) = False Then
                    e.Cancel = True
                End If
            End If

            Call Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus

        Call Procedures.ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]", Procedures.Tipo_Controle.decimal_normal)

    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus

        Call Procedures.SemFocus(Me, txt_OBS, Procedures.Tipo_Controle.nao_tem)

    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' The prompt appears when Enter is pressed with any modifier set other than exactly
        ' Control: plain Enter, Shift+Enter and Ctrl+Shift+Enter all ask, but Ctrl+Enter does not.
        ' DefaultButton2 makes No the default answer, and Yes calls Gravar(0).
        If e.Modifiers <> Keys.Control Then
            If e.KeyCode = Keys.Enter Then
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Gravar(0)
                End If
            End If
        End If
    End Sub

    Private Sub txt_Tecnico_GotFocus(sender As Object, e As EventArgs) Handles txt_Tecnico.GotFocus

        Call Procedures.ComFocus(Me, txt_Tecnico, "Código do Técnico.", Procedures.Tipo_Controle.nao_tem)

    End Sub
    Private Sub txt_Tecnico_LostFocus(sender As Object, e As EventArgs) Handles txt_Tecnico.LostFocus

        Call Procedures.SemFocus(Me, txt_Tecnico, Procedures.Tipo_Controle.nao_tem)

    End Sub

    Private Sub txt_Tecnico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tecnico.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tecnico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tecnico.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Tecnico_Click(sender, e)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the technician code against entities flagged as employees. Non-numeric text gets
    ''' the error before the txt_DescCampo check, so such text that also equals txt_DescCampo exits
    ''' with the error shown. Only a numeric code that matches no row cancels.
    ''' </summary>
    Private Sub txt_Tecnico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tecnico.Validating

        Dim rc As Recordset = Nothing
        Try
            If IsNumeric(txt_Tecnico.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "Código do Técnico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Tecnico.Text = ""
            End If

            If txt_Tecnico.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Tecnico.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Técnico."
                Application.DoEvents()

                rc = New Recordset
                Dim Ssql As String

                With rc
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                End With

                ' Same culture-neutral conversion as the service code, so the number goes into the
                ' SQL without quotes.
                Dim Cd_Tecnico As String = CDec(txt_Tecnico.Text).ToString(CultureInfo.InvariantCulture)

                ' The text from Get_Filtro_Entidade_Filial is appended right after "X_FUNCIONARIO
                ' = 1", so it must carry its own leading space and operator. An empty string
                ' leaves the query unfiltered by filial.
                Ssql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Cd_Tecnico & " AND X_FUNCIONARIO = 1" & Funcoes.Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rc, Ssql)
                Ssql = String.Empty

                ' Cancelling keeps focus until an existing employee code is entered. The label is
                ' filled from the first row only.
                If rc.RecordCount = 0 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Tecnico.Text = rc.Fields("DS_ENTIDADE").Value
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "", ErrorIconAlignment.MiddleLeft)
                End If
                ' As in the service lookup, rc is already Nothing when Finally runs after a normal
                ' pass.
                rc.Close()
                rc = Nothing
            Else
                lbl_Tecnico.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, "Código do Técnico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(rc)
        End Try

    End Sub

    ''' <summary>
    ''' Variaveis.frm_Nome names this form before the entity search opens through Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Tecnico_Click(sender As Object, e As EventArgs) Handles btn_Tecnico.Click

        Try


            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqEntidades, "", False, False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the service link, but it opens frm_Clientes and validates the technician
    ''' again once the modal form returns.
    ''' </summary>
    Private Sub lkb_Tecnico_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Tecnico.LinkClicked

        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name

        If IsNumeric(txt_Tecnico.Text) = True Then
            Variaveis.Codigo_Pesquisado = txt_Tecnico.Text
        End If
        Variaveis.txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Tecnico))

        Call CentraMDIFilho_Modal(frm_Clientes)

        If txt_Tecnico.Text = Variaveis.txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Tecnico, Variaveis.txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        Else
            If IsNumeric(txt_Tecnico.Text) = True Then
                Dim e1 As New CancelEventArgs
                Call txt_Tecnico_Validating(Me, e1)
                txt_Tecnico.Focus()
            End If
        End If

    End Sub

End Class
