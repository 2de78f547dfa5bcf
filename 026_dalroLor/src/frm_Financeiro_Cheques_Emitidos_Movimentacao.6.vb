' Event handlers for a form that records movements of issued cheques. Toolbar clicks are turned
' into keystrokes, so a click and its shortcut key take the same route. Field handlers show focus
' hints, filter typed keys, and validate codes with ADODB queries. Lookup forms open through
' Centra_Pesquisa after the shared frm_Nome is set. A grid double-click passes its selection
' through Codigo_Pesquisado and Linha_Atual, and Enter in the observations box saves the record.
Imports ADODB
Imports System.Windows.Forms
Imports System.ComponentModel
Partial Public Class frm_Financeiro_Cheques_Emitidos_Movimentacao
    Inherits System.Windows.Forms.Form

#Region " Botões ToolStrip "
    ''' <summary>
    ''' frm_Nome is shared by every lookup this form opens. The "_Saida" suffix tags this one so it
    ''' can be told apart from the "_Historicos" and "_Linha" lookups, and it must be set before
    ''' Centra_Pesquisa runs.
    ''' </summary>
    Private Sub btn_Conta_Corrente_Saida_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_Saida.Click
        Try
            frm_Nome = Me.Name & "_Saida"
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch Excecao As Exception
            ' The exception text is joined with the handler's name, taken by reflection, so the
            ' report shows which event failed; the same pattern closes every Try in this form.
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region " Botões de Ação "

    ''' <summary>
    ''' Busca_Descricao_Tecla turns the Cd_Novo code into a key name, and the braces are SendKeys
    ''' syntax for named keys. The keystroke goes to the control that has focus, so the click acts
    ''' like pressing the shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same keystroke route as btn_Novo, using the Cd_Editar code.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deleting also goes through the keystroke route, so any confirmation tied to the delete key
    ''' applies to the button as well.
    ''' </summary>
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Save is sent as the Cd_Salvar key, the same action the Enter handler of txt_OBS reaches by
    ''' calling Gravar directly.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Botões de Utilidades "
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The information button sends the Cd_InfoTab key; no Cd_Informacao code is used.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving the form is also a keystroke, so closing by button and closing by key share one
    ''' path.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#End Region

#Region " DBGrid "

    ''' <summary>
    ''' Reads the selected grid row and hands it to Localizar through shared fields.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid has no CurrentRow, so leaving early avoids a null reference on the
            ' next line.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Localizar takes no arguments, so the code from the CD_ITEM column and the row index
            ' must both be stored before it is called.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells.Item("CD_ITEM").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Rodapés "

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The history lookup only opens when lbl_ID holds a number, meaning a record with an ID is
        ' on screen. frm_Nome carries no suffix here, unlike the field lookups.
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#End Region

#Region " TextBox "

    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        ' ComFocus shows the hint text for the focused field, and SemFocus undoes it when focus
        ' leaves.
        ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)
    End Sub

    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        SemFocus(Me, txt_DtLancamento, 1)
    End Sub

    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        ' Numeros takes the typed character's code and returns the code to use instead, and the
        ' result replaces e.KeyChar. The same filter guards txt_Historico and txt_Linha.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            ' An empty date only shows the error icon and does not set e.Cancel, so focus can
            ' still leave the field.
            If txt_DtLancamento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Text made only of spaces passes the first test but fails this one, so it gets
                ' neither the error icon nor a format check.
                If Trim(txt_DtLancamento.Text) <> "" Then
                    ' When Format_Data rejects the text, e.Cancel keeps focus in the field until
                    ' the date is fixed.
                    If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        SemFocus(Me, txt_Historico, 1)
    End Sub

    Private Sub txt_Historico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the same lookup as the button, passing the
            ' KeyEventArgs on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Historico_Click(sender, e)

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the history code against the database and shows its description in lbl_Historico.
    ''' </summary>
    Private Sub txt_Historico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico.Validating
        Dim Rst As Recordset
        Dim Consulta As String

        Try

            ' An empty code shows the required-field error but does not cancel, so focus may
            ' leave.
            If txt_Historico.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' When the text still equals txt_DescCampo, the lookup is skipped.
            If txt_Historico.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Historico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                ' NovoRst is the reference Abrir_RecordSet opens; Rst is the same object used to
                ' read the result.
                Dim NovoRst = New Recordset : Rst = NovoRst

                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount hold the real row count, which the
                    ' zero test below relies on. Server-side cursors can report -1 instead.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' For text "15" the query filters CD_HISTORICO = 15 AND X_ATIVO = 1. An inactive
                ' history therefore counts as not found, and validation is cancelled.
                Consulta = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & CLng(txt_Historico.Text) & " AND X_ATIVO = 1"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, NovoRst, Consulta)

                Consulta = String.Empty

                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Historico.Text = Rst.Fields("DS_HISTORICO").Value
                    ' An empty message clears the error icon left by an earlier failed check.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                NovoRst = Nothing
                Rst = Nothing
            Else
                ' Non-numeric text skips the query, clears the description and does not cancel.
                lbl_Historico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
        Try
            frm_Nome = Me.Name & "_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Linha_GotFocus(sender As Object, e As EventArgs) Handles txt_Linha.GotFocus
        ComFocus(Me, txt_Linha, "Código da Linha do Cheque.", 0)
    End Sub

    Private Sub txt_Linha_LostFocus(sender As Object, e As EventArgs) Handles txt_Linha.LostFocus
        SemFocus(Me, txt_Linha, 1)
    End Sub

    Private Sub txt_Linha_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Linha.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Linha_Click(sender, e)

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Linha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Linha.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Unlike the history check, an empty line code is not an error. It is not numeric, so it falls
    ''' to the Else branch and just clears the label.
    ''' </summary>
    Private Sub txt_Linha_Validating(sender As Object, e As CancelEventArgs) Handles txt_Linha.Validating
        Dim Rst As Recordset
        Dim Consulta As String

        Try

            If txt_Linha.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Linha.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Linha de Cheques."
                Application.DoEvents()

                Dim NovoRst = New Recordset : Rst = NovoRst

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' No X_ATIVO filter is applied here, so any line with the code is accepted.
                Consulta = "SELECT DS_LINHA FROM DBO.TBL_FINANCEIRO_CHEQUES_LINHAS WHERE CD_LINHA = " & CLng(txt_Linha.Text)
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, NovoRst, Consulta)

                Consulta = String.Empty

                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Linha, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Linha.Text = Rst.Fields("DS_LINHA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Linha, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                NovoRst = Nothing
                Rst = Nothing
            Else
                lbl_Linha.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Linha, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Linha_Click(sender As Object, e As EventArgs) Handles btn_Linha.Click
        Try
            frm_Nome = Me.Name & "_Linha"
            ' Line lookups use the three-column search form with no form name, unlike the history
            ' lookup.
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' SuppressKeyPress stops Enter from reaching the text box as a new line.
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                ' With no numeric ID the record is new, so Gravar(0) saves it straight away. If
                ' lbl_ID is still not numeric afterward, the save did not produce an ID and the
                ' handler stops.
                If Not IsNumeric(lbl_ID.Text) Then
                    Gravar(0)
                    If Not IsNumeric(lbl_ID.Text) Then Exit Sub
                Else
                    ' An existing record is saved only when the user's permission row allows
                    ' changes and btn_Editar is disabled. The prompt defaults to No through
                    ' DefaultButton2, so pressing Enter again does not save by accident.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If Not btn_Editar.Enabled Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                Exit Sub
                            End If
                        End If

                    End If
                End If
            End If

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbCrLf &
                        "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
