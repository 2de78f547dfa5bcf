' A Windows form recalculates the ICMS ST reimbursement for the notes of one company and branch
' within a date range. On load it fetches the user's permissions into a form-level recordset,
' which the close handler releases. It also sets up the toolbar and images. Execute first confirms
' and parses both dates. It then takes the sale notes and after them the other notes from one
' CalculoRessarcimentoICMSST instance, passing each note back to that instance with a matching
' origin. The date, company and branch fields validate themselves as focus leaves them, and the
' two date fields fill each other.
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Servico.Faturamento


Public Class frm_Recalcula_Ressarcimento_ICMS_ST
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load and kept for the life of the form; the
    ''' FormClosed handler closes and releases it.
    ''' </summary>
    Dim TbPermissoes As New Recordset

    '** Carrega as imagens conforme o sistema selecionado
    Private Sub Carrega_Imagens()
        Try
            '*** BARRA DE FERRAMENTAS
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' The image indexes select entries of the shared menu image list on frm_Principal, so
            ' reordering that list changes these icons.
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch Excecao As Exception
            ' Every handler in this form reports errors this way, adding the current method name
            ' so the report shows which handler failed.
            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Recalcula_Ressarcimento_ICMS_ST_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' State 1 is ADO's open state; closing only an open recordset avoids the error ADO
            ' raises when a closed one is closed.
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Recalcula_Ressarcimento_ICMS_ST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions are loaded first, before the toolbar tips, images and form settings are applied.
    ''' </summary>
    Private Sub frm_Recalcula_Ressarcimento_ICMS_ST_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me) '*** Função que retorna as Permissões do Usuário
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click

        ' The confirmation sits outside the Try, so answering No leaves before any date or field
        ' is checked.
        If MsgBox("Confirma Cálculo de Ressarcimento do ICMS ST?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
            Exit Sub
        End If

        Try

            Dim dataInicial As Date
            Dim dataFinal As Date

            ' Both dates must parse; a blank or invalid date in either field stops the run before
            ' any query.
            If Not Date.TryParse(txt_DtInicial.Text, dataInicial) OrElse Not Date.TryParse(txt_DtFinal.Text, dataFinal) Then
                MsgBox("Informe a Data Inicial e a Data Final.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim r = New CalculoRessarcimentoICMSST()
            ' CInt on an empty or non-numeric company or branch throws, which lands in the Catch
            ' below, so no note is processed.
            Dim notasVenda = r.BuscarNotasVendaAntigasCalcularRessarcimento(dataInicial, dataFinal, CInt(txt_Empresa.Text), CInt(txt_Filial.Text))

            ' valor holds the total shown in the progress text; with 10 notes the third pass shows
            ' "Nota de Venda: 3 de 10".
            Dim valor = notasVenda.Count
            Dim i As Integer = 1

            For Each notaVenda In notasVenda

                txt_Processados.Text = "Nota de Venda: " & i & " de " & valor
                ' Refresh repaints the text box at once, because the loop runs on the UI thread
                ' and the form would not repaint between notes otherwise.
                txt_Processados.Refresh()

                ' The same calculation method serves both loops; the origin argument tells it that
                ' this note came from the sale notes query.
                r.CalcularRessarcimentoICMSST(notaVenda.CodigoNota, notaVenda.CodigoFilial, OrigemCalculoRessarcimentoICMSST.paraNota)

                i = i + 1
            Next

            ' The other notes are fetched only after every sale note has been calculated. An
            ' exception in either loop keeps the notes already done and skips the rest.
            Dim notas = r.BuscarOutrasNotasAntigasCalcularRessarcimento(dataInicial, dataFinal, CInt(txt_Empresa.Text), CInt(txt_Filial.Text))

            valor = notas.Count
            i = 1

            For Each nota In notas

                txt_Processados.Text = "Outras Notas: " & i & " de " & valor
                txt_Processados.Refresh()

                ' Here the origin marks the note as coming from the other notes query.
                r.CalcularRessarcimentoICMSST(nota.CodigoNota, nota.CodigoFilial, OrigemCalculoRessarcimentoICMSST.paraOutrasEntradas)

                i = i + 1
            Next

            MsgBox("Recálculo de Ressarcimento do ICMS ST concluído!", MsgBoxStyle.Information, My.Application.Info.Title)

        Catch Excecao As Exception

            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub


#Region "txt_DtInicial"

    Private Sub txt_DtInicial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' The typed character is replaced by the one whose code Numeros returns for it; every code
        ' field in this form filters keys the same way.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            If Trim(txt_DtInicial.Text) <> "" Then
                ' When Format_Data returns False the event is cancelled, so focus stays in the
                ' date field until it is corrected or cleared.
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' If the final date is not yet a valid date it copies the initial one. For
                ' example, typing an initial date with an empty final date fills both with the
                ' same day.
                If Not IsDate(txt_DtFinal.Text) Then
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If
            Else
                ' Clearing the initial date also clears the final date and removes any error icon
                ' from the initial field.
                txt_DtFinal.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_DtFinal"

    Private Sub txt_DtFinal_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If Trim(txt_DtFinal.Text) <> "" Then
                If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' It mirrors the initial date handler: an invalid or empty initial date takes the
                ' final date's value.
                If Not IsDate(txt_DtInicial.Text) Then
                    txt_DtInicial.Text = txt_DtFinal.Text
                End If
            Else
                ' Unlike the initial date handler, this branch clears only the final date field
                ' itself.
                txt_DtFinal.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_Empresa/btn_Empresa"

    Private Sub txt_Empresa_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' KeyDown passes its KeyEventArgs through as plain EventArgs, so the search button
            ' logic runs unchanged.
            If e.KeyCode = Cd_Campo_Pesq Then          '*** F7 - Pesquisa do Formulário
                Call btn_Empresa_Click(sender, e)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, no query runs and no error icon
            ' changes.
            If txt_Empresa.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                ' DoEvents lets the status bar show the waiting message before the query blocks
                ' the UI thread.
                Application.DoEvents()
                Dim Rst_Busca As New Recordset
                Rst_Busca.ActiveConnection = CnBanco

                ' CursorLocation 3 is a client-side cursor, which makes RecordCount a real row
                ' count. Open's 2 and 1 are the dynamic cursor and read-only lock types.
                Rst_Busca.CursorLocation = 3
                Dim Sql As String = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                Rst_Busca.Open(Sql, System.Reflection.Missing.Value, 2, 1)
                Sql = String.Empty
                ' An unknown code shows the error icon and cancels validation, keeping focus in
                ' the field; a match shows the company name from the first row.
                If Rst_Busca.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = Rst_Busca.Fields("DS_EMPRESA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Busca.Close()
                Rst_Busca = Nothing
            Else
                ' Non-numeric text, including an empty field, is accepted without a query: the
                ' name label and error icon are cleared, and Execute will later fail on CInt.
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            ' Both search buttons set the shared form name first and only then open the search
            ' form through Centra_Pesquisa.
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_Filial/btn_Filial"

    Private Sub txt_Filial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' F7 in the branch field opens the branch search, exactly as the button does.
            If e.KeyCode = Cd_Campo_Pesq Then          '*** F7 - Pesquisa do Formulário
                Call btn_Filial_Click(sender, e)
            End If
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' The branch lookup depends on the company field, so a branch code valid for one
            ' company can be rejected after the company changes. The field is not rechecked when
            ' that happens.
            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim Rst_Busca As New Recordset
                Rst_Busca.ActiveConnection = CnBanco

                ' The cursor setup matches the company lookup, so RecordCount is reliable here
                ' too.
                Rst_Busca.CursorLocation = 3
                ' The company in this filter comes from txt_Empresa, or from Codigo_Empresa when that field is not numeric.
                Dim Sql As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & If(IsNumeric(txt_Empresa.Text), txt_Empresa.Text, CStr(Codigo_Empresa))
                Rst_Busca.Open(Sql, System.Reflection.Missing.Value, 2, 1)
                Sql = String.Empty
                ' No row for the branch and company pair cancels validation with an error icon;
                ' otherwise the branch description fills lbl_Filial.
                If Rst_Busca.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = Rst_Busca.Fields("DS_FILIAL").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Busca.Close()
                Rst_Busca = Nothing
            Else
                ' As with the company field, non-numeric text clears the label and error icon
                ' without blocking focus.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            Variaveis.frm_Nome = Me.Name
            ' The branch search opens exactly like the company search, after this form's name is
            ' recorded in Variaveis.frm_Nome.
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch Excecao As Exception
            Call Trata_Erros(Excecao.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
End Class
