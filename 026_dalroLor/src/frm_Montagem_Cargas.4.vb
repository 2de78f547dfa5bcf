' Event handlers for the cargo-assembly search form: the results grid, the buttons that create,
' edit, manifest or delete a cargo, and the filter boxes for dates, route, entity, values and
' document numbers. Work is handed to other forms through shared Variaveis fields, which each
' button sets before opening the detail or lookup form. After a detail form returns, Pesquisar
' reloads the grid and the previously current row index is selected again. In each filter pair,
' validating the start box copies its value into the end box. Button and validation handlers catch
' exceptions and pass the message and the method name to Trata_Erros.
Partial Public Class frm_Montagem_Cargas
    Inherits System.Windows.Forms.Form

#Region "DataGrid"

    ''' <summary>
    ''' A single click reloads the items for the clicked cargo, even when the current row did not
    ''' change.
    ''' </summary>
    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click
        Pesquisar_Itens()
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    ''' <summary>
    ''' Selection changes reload items only while X_Pesquisou is True. While it is False, moving
    ''' through the grid runs no item lookup.
    ''' </summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        If X_Pesquisou = True Then
            Pesquisar_Itens()
        End If
    End Sub

#End Region

#Region "Botões"

    ''' <summary>
    ''' The search is not called directly. The form records itself as the caller and then simulates
    ''' the configured search key.
    ''' </summary>
    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        Try
            Variaveis.frm_Chamou = Me.Name
            ' Busca_Descricao_Tecla turns the key code in Variaveis.Cd_Pesquisar into a key name.
            ' Braces are the SendKeys notation for named keys. The keystroke goes to whichever
            ' control has focus, so the key's own handler does the search.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Detalhamento_Carga_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Carga.Click
        Try
            ' The "_Nova_Carga" suffix on frm_Nome is what separates a new cargo from the
            ' "_Editar_Carga" path below. Both paths open the same detail form.
            Variaveis.frm_Nome = Me.Name & "_Nova_Carga"
            Centra_Detalhamento(frm_Montagem_Cargas_Detalhamento, 1)
            Try
                ' The row index is taken before Pesquisar rebuilds the grid so the same position
                ' can be selected again afterwards. With no current row, CurrentRow is Nothing and
                ' this line throws.
                Dim Linha As Long = dgv_Pesquisa.CurrentRow.Index
                Pesquisar()
                dgv_Pesquisa.Rows(CInt(Linha)).Selected = True
            Catch ExLinha As Exception
                ' If the index cannot be read or no longer exists after the reload, the grid is
                ' reloaded without restoring a selection.
                Pesquisar()
            End Try
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Carga_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar_Carga.Click
        Try

            ' An empty grid has no CurrentRow, so the handler returns before reading CD_CARGA.
            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            ' The key of the current row goes into the shared Codigo_Pesquisado, where the detail
            ' form can read which cargo to load.
            Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_CARGA").Value
            Variaveis.frm_Nome = Me.Name & "_Editar_Carga"
            Centra_Detalhamento(frm_Montagem_Cargas_Detalhamento, 1)

            ' This block has no inner Try. If the reload leaves fewer rows than Linha, the Rows
            ' lookup throws and the error goes to Trata_Erros instead of falling back silently.
            Dim Linha As Long = dgv_Pesquisa.CurrentRow.Index
            Pesquisar()
            dgv_Pesquisa.Rows(CInt(Linha)).Selected = True

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Gerar_Manifesto_de_Carga_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Manifesto_de_Carga.Click
        Try

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            ' A manifest is generated only when exactly one row is selected. Zero or several
            ' selected rows lead to the warning in the Else branch.
            If dgv_Pesquisa.SelectedRows.Count = 1 Then
                Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_CARGA").Value
                ' Busca_Count counts manifest rows for this cargo within the current branch
                ' (Codigo_Filial). Any count above zero blocks a second manifest. For example, one
                ' existing row for cargo 15 in branch 2 shows the warning and opens no form.
                If Busca_Count("TBL_TRANSPORTES_MANIFESTO_CARGA", "CD_CARGA = " & Variaveis.Codigo_Pesquisado & " AND CD_FILIAL = " & Variaveis.Codigo_Filial) > 0 Then
                    MsgBox("ATENÇÃO! JÁ EXISTE MANIFESTO PARA ESSA CARGA!", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                Else
                    Centra_Detalhamento_Sem_Maximizar(frm_Montagem_Cargas_Detalhamento_Manifesto_Carga, 1)
                End If
            Else
                MsgBox("ATENÇÃO! SOMENTE É POSSÍVEL GERAR MANIFESTO DE UMA CARGA POR VEZ!", vbExclamation, My.Application.Info.Title)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current cargo after confirmation, then reloads the grid.
    ''' </summary>
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try

            If dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            ' 4 + 32 + 256 combines Yes/No buttons, the question icon and No as the default
            ' button. A return of 7 means No, so pressing Enter without choosing keeps the record.
            If MsgBox("Confirma Exclusão da Montagem de Carga de Número : " & dgv_Pesquisa.CurrentRow.Cells("CD_CARGA").Value & "?", 4 + 32 + 256, My.Application.Info.Title) = 7 Then
                Exit Sub
            End If

            ' Loading_Inicia and the status text are shown before the deletes, and DoEvents lets
            ' the form repaint them while the database calls block.
            Loading_Inicia(False)
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Rows in TBL_CARGAS_NOTAS_FISCAIS for this cargo are removed first. The cargo row is
            ' then deleted from TBL_CARGAS in a separate statement.
            Deleta_RegTabela("TBL_CARGAS_NOTAS_FISCAIS", "CD_CARGA", dgv_Pesquisa.CurrentRow.Cells("CD_CARGA").Value)

            CnBanco.Execute("DELETE FROM DBO.TBL_CARGAS WHERE CD_CARGA = " & dgv_Pesquisa.CurrentRow.Cells("CD_CARGA").Value)

            Loading_Fim(False)
            ' Reloading drops the deleted row from the grid. Focus returns to txt_Rota only when
            ' that box is enabled, because Focus on a disabled control has no effect.
            Pesquisar()
            If txt_Rota.Enabled = True Then
                txt_Rota.Focus()
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region

#Region "Textbox"


#Region "Data Inicio/Fim"
    Private Sub txt_DtInicio_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicio.GotFocus
        ComFocus(Me, txt_DtInicio, "Data Carga Inicial.", 0)
    End Sub

    Private Sub txt_DtInicio_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicio.LostFocus
        SemFocus(Me, txt_DtInicio, 1)
    End Sub

    ''' <summary>
    ''' The typed character goes to Numeros as its character code, and the returned code replaces
    ''' it. The box receives whatever Numeros returns. The other filter boxes use the same pattern.
    ''' </summary>
    Private Sub txt_DtInicio_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicio.Validating
        Try
            ' An empty start date clears the error icons on both date boxes and is accepted. The
            ' end date keeps whatever it held.
            If Trim(txt_DtInicio.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicio, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' When Format_Data returns False, setting Cancel keeps focus in the box until the date
            ' is corrected.
            If Format_Data(txt_DtInicio, txt_DtInicio.Text) = False Then
                e.Cancel = True
                Exit Sub
            End If

            ' A valid start date is copied into the end date, so the default range is a single
            ' day. The end box can then be edited.
            txt_DtFim.Text = txt_DtInicio.Text

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFim_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFim.GotFocus
        ComFocus(Me, txt_DtFim, "Data Carga Final.", 0)
    End Sub

    Private Sub txt_DtFim_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFim.LostFocus
        SemFocus(Me, txt_DtFim, 1)
    End Sub

    Private Sub txt_DtFim_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFim.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The end date is checked only for format. It is not compared with the start date.
    ''' </summary>
    Private Sub txt_DtFim_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFim.Validating
        Try
            If Trim(txt_DtFim.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFim, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Format_Data(txt_DtFim, txt_DtFim.Text) = False Then
                e.Cancel = True
                Exit Sub
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rota"

    Private Sub txt_Rota_GotFocus(sender As Object, e As EventArgs) Handles txt_Rota.GotFocus
        ComFocus(Me, txt_Rota, "Código da Rota.", 0)
    End Sub

    Private Sub txt_Rota_LostFocus(sender As Object, e As EventArgs) Handles txt_Rota.LostFocus
        SemFocus(Me, txt_Rota, 1)
    End Sub

    Private Sub txt_Rota_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Rota.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the route lookup exactly as
            ' the button does.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Rota_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Rota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Rota.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Rota_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Rota.Validating
        Try
            ' When the box holds the text stored in Variaveis.txt_DescCampo, validation ends with
            ' no lookup and no change to the label.
            If txt_Rota.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric input is looked up. Empty or non-numeric text takes the Else branch,
            ' which clears the label and the error and accepts the value.
            If IsNumeric(txt_Rota.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Rota."
                Application.DoEvents()
                Dim RsReg As New ADODB.Recordset
                Dim Sql As String
                With RsReg
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is set before opening so that RecordCount holds the
                    ' real row count. The zero test below relies on that count.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_ROTA FROM DBO.TBL_ROTAS WHERE CD_ROTA = " & txt_Rota.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsReg, Sql)
                    Try
                    Sql = String.Empty
                    ' An unknown code shows an error icon and cancels validation, keeping focus in
                    ' the box. A match puts DS_ROTA in lbl_Rota and clears the icon.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Rota.Text = .Fields("DS_ROTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                        ' The Finally closes the recordset even when reading DS_ROTA throws. The
                        ' exception still reaches the outer Catch.
                        .Close()
                    End Try
                    RsReg = Nothing
                End With
            Else
                lbl_Rota.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Rota, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Rota_Click(sender As Object, e As EventArgs) Handles btn_Rota.Click
        Try
            ' frm_Nome is set before the shared lookup form opens. The "_Rotas" suffix marks which
            ' field on this form the lookup serves.
            Variaveis.frm_Nome = Me.Name & "_Rotas"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Rotas", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


#End Region


#Region "Entidades"

    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        ComFocus(Me, txt_Entidade, "Código da Entidade.", 0)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Entidade_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same steps as the route check, against TBL_ENTIDADES and DS_ENTIDADE. A missing
    ''' code cancels validation, a non-numeric entry clears lbl_Entidade, and the description-text
    ''' case is skipped.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                Application.DoEvents()
                Dim RsReg As New ADODB.Recordset
                Dim Sql As String
                With RsReg
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsReg, Sql)
                    Try
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Finally
                        .Close()
                    End Try
                    RsReg = Nothing
                End With
            Else
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            ' Unlike the route lookup, frm_Nome here is the bare form name, and the lookup uses
            ' frm_PesqEntidades.
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Valor Inicial/Final"
    Private Sub txt_VlInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.GotFocus
        ComFocus(Me, txt_VlInicial, "Valor Inicial de Nota Fiscal da Carga.", 0)
    End Sub

    Private Sub txt_VlInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.LostFocus
        SemFocus(Me, txt_VlInicial, 1)
    End Sub

    Private Sub txt_VlInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD also receives the current text of the active control, so the returned character
        ' can depend on what is already typed, not only on the key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            ' The initial value is copied into the final value before Formata_Campos runs, so both
            ' boxes are formatted together. This handler never cancels, so focus can always leave.
            txt_VlFinal.Text = txt_VlInicial.Text
            Formata_Campos()
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.GotFocus
        ComFocus(Me, txt_VlFinal, "Valor Final de Nota Fiscal da Carga.", 0)
    End Sub

    Private Sub txt_VlFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.LostFocus
        SemFocus(Me, txt_VlFinal, 1)
    End Sub

    Private Sub txt_VlFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            Formata_Campos()
            ' After formatting, both boxes are converted with CDbl. For example, initial 100 and
            ' final 50 shows the error on txt_VlFinal. Validation is not cancelled, so focus can
            ' still move on. Text that CDbl cannot convert throws and goes to Trata_Erros.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior ou Igual que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Numero Documento Inicial/Final"
    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub

    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            ' The initial document number is copied into the final box, and both error icons are
            ' cleared. No format check is done here, and the final box has no Validating handler.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.GotFocus
        ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento_Final.LostFocus
        SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

#End Region


#Region "Data Emissão Inicial/Final"
    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial NF.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        Try
            ' An empty start date also empties the end date, so a blank start means no
            ' emission-date range. The creation-date pair above does not do this.
            If Trim(txt_DtEmissao_Inicial.Text) = "" Then
                txt_DtEmissao_Final.Text = ""
            Else
                ' An invalid date cancels and exits before the icons below are cleared, so any
                ' error shown by Format_Data stays visible.
                If Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' A valid emission start date is copied into the end box, giving a single-day
                    ' range until the end date is changed.
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            End If

            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.GotFocus
        ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final NF.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.LostFocus
        SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region


#End Region


End Class
