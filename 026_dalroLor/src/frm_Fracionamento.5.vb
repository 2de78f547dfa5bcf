' Handles one document from TBL_FRACIONAMENTO_PRODUCAO, with its entry and exit detail rows, on
' this form: cancelling it, closing the form, dispatching keyboard commands and loading a record
' when the form opens. lbl_Cod holds the code of the loaded document and is read by most methods.
' Document codes pass to and from other screens through the shared Variaveis module. The toolbar
' buttons do no work themselves; each sends its configured key so that every action runs through
' the KeyDown handler. Cancelling reverses stock inside a single transaction and ends by reloading
' the document with Localizar.
Imports ADODB
Imports dalroLor.Conexao
Imports dalroLor.ConexaoBd

Partial Public Class frm_Fracionamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs four guards before any write: a numeric code, status 2, an open accounting/fiscal
    ''' period, and user confirmation. It then sets status 4 and reverses stock, entry rows with
    ''' origin code 5 and exit rows with origin 47. The status update and all stock changes share
    ''' one transaction, so an exception rolls them back together.
    ''' </summary>
    Private Sub Cancela_Ordem_Producao()
        Try

            ' A non-numeric code means no document is loaded, so the method returns silently
            ' without a message.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            'VERIFICA SE O STATUS PERMITE O CANCELAMENTO
            If Ed_Status.Text <> 2 Then
                ' Only status 2 may be cancelled; any other status stops here, before the period
                ' check and before the transaction opens.
                MsgBox("O STATUS DO DOCUMENTO NÃO PERMITE O CANCELAMENTO.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            'VERIFICA SE O DOCUMENTO ESTÁ DENTRO DO PERÍODO CONTÁBIL/FISCAL (DESBLOQUEIO)
            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, Ed_Filial.Text, Txt_DtEntrada.Text) Then Exit Sub

            'CONFIRMAR O CANCELAMENTO DO LANÇAMENTO
            If MsgBox("Confirma Cancelar Lançamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            'ATUALIZANDO OS STATUS DA ORDEM DE PRODUÇÃO
            frm_Principal.St_Status.Text = "Aguarde... Atualizando Status do Lançamento."
            ' Lets the status bar repaint before the blocking database work that follows.
            Application.DoEvents()

            ' If the transaction cannot start, nothing has been written yet, so leaving here has
            ' no side effects.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            'ATUALIZA O STATUS DO DOCUMENTO
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FRACIONAMENTO_PRODUCAO SET CD_STATUS = 4 WHERE CD_FRACIONAMENTO = " & lbl_Cod.Text)

            'CANCELAR OS MATERIAIS ENTRADOS
            frm_Principal.St_Status.Text = "Aguarde... Atualizando Estoque - Cancelando Entrada."
            Application.DoEvents()
            ' The join repeats the header's company, branch and date on every entry row, so each
            ' loop pass has every argument the stock procedures need.
            Dim TbCancela_Entrada As New Recordset
            With TbCancela_Entrada
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is required so that RecordCount returns a real count; a
                ' server-side cursor can report -1 and skip the loop.
                .CursorLocation = CursorLocationEnum.adUseClient
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                0, TbCancela_Entrada, "SELECT DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO, DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_ID, " & _
                                                     "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_ALMOXARIFADO, DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_LOTE, " & _
                                                     "DBO.TBL_FRACIONAMENTO_PRODUCAO.DT_LANCAMENTO, DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FILIAL, DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_EMPRESA, " & _
                                                     "DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_MATERIAL " & _
                                                     "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO INNER JOIN DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA " & _
                                                        "ON DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA.CD_FRACIONAMENTO " & _
                                                     "WHERE(DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = " & lbl_Cod.Text & ")")
                ' A document with no entry rows skips the loop, but it still keeps status 4 from
                ' the earlier update.
                If .RecordCount > 0 Then
                    ' For each row the stock procedure receives: company, origin 5, document code,
                    ' row id, launch date as six characters (yyMMdd, two digits each for year,
                    ' month and day), branch and material. The kardex DELETEs filter only by
                    ' origin and document, so the first pass removes the rows of every entry line
                    ' and later passes delete nothing. Lot and warehouse recalculation run only
                    ' when those columns hold numeric values, so a row without a lot or warehouse
                    ' skips that step.
                    Do Until .EOF
                        'GRAVAR CUSTO MEDIO e SALDO ITENS
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 5," & .Fields("CD_FRACIONAMENTO").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_LANCAMENTO").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                        'ATUALIZA KARDEX DE CUSTO
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " & vbTab & vbTab & _
                                                  "WHERE (CD_ORIGEM = 5) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                        'ATUALIZA KARDEX DE ESTOQUE GERAL
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " & vbTab & vbTab & _
                                                  "WHERE (CD_ORIGEM = 5) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                        'ALTERA OS MATERIAIS POR LOTE
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_ORIGEM = 5) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                        'ALTERA OS MATERIAIS POR ALMOXARIFADO
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO WHERE (CD_ORIGEM = 5) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                        'ATUALIZA ESTOQUE POR LOTE
                        If IsNumeric(.Fields("CD_LOTE").Value) Then ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)

                        'ATUALIZA ESTOQUE POR ALMOXARIFADO
                        If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value)

                        ' Without this advance, EOF never becomes true and the loop never ends.
                        .MoveNext()
                    Loop
                End If
                ' Closes the recordset inside the transaction, before the exit-row recordset is
                ' opened on the same connection.
                .Close()
            End With
            TbCancela_Entrada = Nothing

            'CANCELAR OS MATERIAIS SAIDOS
            frm_Principal.St_Status.Text = "Aguarde... Atualizando Estoque - Cancelando Saída."
            Application.DoEvents()
            ' Exit rows are reversed with origin 47. This query does not select CD_ALMOXARIFADO,
            ' so only cost, general stock and lot kardex rows are deleted, and only lot balances
            ' are recalculated.
            Dim TbCancela_Saida As New Recordset
            With TbCancela_Saida
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                0, TbCancela_Saida, "SELECT DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO, DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_ID, " & _
                                                   "DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_LOTE, " & _
                                                   "DBO.TBL_FRACIONAMENTO_PRODUCAO.DT_LANCAMENTO, DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FILIAL, DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_EMPRESA, " & _
                                                   "DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_MATERIAL " & _
                                                   "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO INNER JOIN DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA " & _
                                                      "ON DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA.CD_FRACIONAMENTO " & _
                                                   "WHERE(DBO.TBL_FRACIONAMENTO_PRODUCAO.CD_FRACIONAMENTO = " & lbl_Cod.Text & ")")
                ' As with entries, an empty exit set simply skips the loop.
                If .RecordCount > 0 Then
                    ' The argument order is the same as for entry rows; only the origin code
                    ' changes from 5 to 47.
                    Do Until .EOF
                        'GRAVAR CUSTO MEDIO e SALDO ITENS
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 47," & .Fields("CD_FRACIONAMENTO").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_LANCAMENTO").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                        'ATUALIZA KARDEX DE CUSTO
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " & vbTab & vbTab & _
                                                  "WHERE (CD_ORIGEM = 47) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                        'ATUALIZA KARDEX DE ESTOQUE GERAL
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " & vbTab & vbTab & _
                                                  "WHERE (CD_ORIGEM = 47) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                        'ALTERA OS MATERIAIS POR LOTE
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_ORIGEM = 47) AND (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                        'ATUALIZA ESTOQUE POR LOTE
                        If IsNumeric(.Fields("CD_LOTE").Value) Then ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)

                        ' Required to reach EOF.
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            ' Releases the reference once the recordset is closed.
            TbCancela_Saida = Nothing

            ' Commits the work. If the commit reports failure, the reload is skipped and the form
            ' keeps showing the state from before the cancellation.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            ' Stores the code in the shared variable before Localizar runs, so the same document
            ' is reloaded and its new status 4 is shown.
            Variaveis.Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

        Catch Excecao As Exception
            ' The rollback has its own Try so that a failing rollback cannot hide the original
            ' exception, which is reported next.
            Try : Transacao_Cancelar(Me) : Catch : End Try
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the three form-level recordsets and releases the form through Libera_Form.
    ''' </summary>
    Private Sub frm_Fracionamento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' State 1 is ADO's open state. Closing a recordset that is not open raises an error,
            ' so each Close is guarded.
            If TbFracionamento.State = 1 Then TbFracionamento.Close()
            TbFracionamento = Nothing

            If TbFracionamento_Total.State = 1 Then TbFracionamento_Total.Close()
            TbFracionamento_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps configurable key codes from Variaveis to form actions, and each action fires only when
    ''' Shift is not held. Each branch exits after acting, so one key press triggers at most one
    ''' action. The buttons' SendKeys calls also arrive here.
    ''' </summary>
    Private Sub frm_Fracionamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            'NOVO REGISTRO
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                ' e.Handled stays False, so the key also continues through normal processing.
                e.Handled = False
                Novo(0)
                If Txt_Funcionario.Enabled Then Txt_Funcionario.Focus()
                Exit Sub
            End If

            'SALVAR REGISTRO
            If e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            'IMPRIMIR REGISTRO - LOCALIZAR/PESQUISAR
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                'PERGUNTA SE QUER SALVAR DADOS PENDENTES - ALTERANDO
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' The prompt appears only when the user has alter permission, the edit button
                    ' is disabled and the code exists in the table. Under those conditions a
                    ' record may have pending changes, so the user is asked to save; No is the
                    ' default button and clears the error markers.
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FRACIONAMENTO_PRODUCAO", "CD_FRACIONAMENTO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                'SE TEM ERROR PROVIDER SAI DO EVENTO
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' Runs only when no ErrorProvider errors remain, including any left by the save
                ' above. Frm_Nome tells the search form who called it. Localizar then loads
                ' whatever the search left selected.
                Variaveis.frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqFracionamento, "frm_Fracionamento", False, False)
                Localizar()
                Exit Sub
            End If

            'EDITAR REGISTRO
            If e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            'EXCLUIR REGISTRO
            If e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            'CANCELAR EVENTO
            If e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Moves focus before Cancelar runs.
                If Txt_Funcionario.Enabled Then Txt_Funcionario.Focus()
                Cancelar()
                Exit Sub
            End If

            'INFORMAÇÕES DA TABELA
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes the table name and a second object name to Informacao_Tabelas for this
                ' form's information display.
                Informacao_Tabelas(Me, "TBL_FRACIONAMENTO_PRODUCAO", "SEL_FRACIONAMENTO_PRODUCAO")
                Exit Sub
            End If

            'SAIR/FECHAR EVENTO
            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing raises FormClosed, which releases the recordsets and the form.
                Me.Close()
                Exit Sub
            End If

        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Fracionamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Passes every key press on the form to Enter_Tab.
            Enter_Tab(Me, e)
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Sends the key configured for "new" instead of calling Novo directly, so the KeyDown
            ' handler stays the only path to each action. Busca_Descricao_Tecla supplies the key
            ' name, and the braces give SendKeys its key syntax.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before the search key reaches KeyDown and opens the
            ' search form.
            Variaveis.frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' The form's KeyDown handler has no branch for Cd_Ajuda.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' If another screen opened this form with Frm_Nome set to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that document loads as soon as the form is shown.
    ''' </summary>
    Private Sub frm_Fracionamento_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Frm_Nome and frm_Nome are the same shared variable, since VB names are
            ' case-insensitive. The search branch of KeyDown overwrites it with this form's name.
            Select Case Variaveis.Frm_Nome
                Case Is = "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then Localizar()
            End Select
        Catch Excecao As Exception
            Trata_Erros(Excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
