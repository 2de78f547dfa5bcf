' Holds the copy, balance-generation, closing, shortcut and button logic of the third-party
' production order form. Both copy routines write a new header row to
' TBL_ORDEM_PRODUCAO_TERCEIROS, read back its key, and then insert child rows for produced
' products and consumption under that key, all inside one Transacao_Iniciar / Transacao_Finalizar
' pair. On an exception, each routine calls Transacao_Cancelar and reports through Trata_Erros.
' The toolbar buttons send the configured shortcut keys, so every action goes through the KeyDown
' handler. FormClosed closes the form-level recordsets before releasing the form.
Imports System.Windows.Forms
Imports ADODB
Partial Public Class frm_Ordem_Producao_Terceiros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Duplicates the loaded order, with its produced-product and consumption rows, into a new
    ''' order whose dates and user columns are reset to the current moment and user.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            ' Runs before any other check, so a record outside the allowed editing period stops
            ' the copy without a prompt.
            If Not Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then
                Exit Sub
            End If

            ' lbl_Cod.Text is pasted directly into every WHERE clause below, so it must hold a
            ' numeric entry code before any SQL is built.
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", vbExclamation, My.Application.Info.Title)

                Exit Sub
            End If

            If MsgBox("Confirma Copiar Registro Atual?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' Opens the transaction on the shared connection; every insert below depends on it so
            ' that Transacao_Cancelar can undo a partial copy.
            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
            ' Lets the status bar repaint before the blocking database calls start.
            Application.DoEvents()

            ' INSERT ... SELECT copies the source header but forces CD_STATUS and CD_ORIGEM_DADOS
            ' to 1, puts the current user in both user columns, and sets both dates to GETDATE().
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_TERCEIROS (CD_USUARIO,             CD_USUARIOAT,       CD_EMPRESA, CD_FILIAL, CD_STATUS, CD_CLIENTE, DT_ENTRADA, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, VL_ORDEM_PRODUCAO, CD_ORIGEM_DADOS)" &
                                      "SELECT                          " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", CD_EMPRESA, CD_FILIAL, 1,         CD_CLIENTE, DT_ENTRADA, DS_OBS, GETDATE(),   GETDATE(),      VL_ORDEM_PRODUCAO, 1" &
                                        " FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")")

            ' Must follow the header insert: the value read here becomes CD_ENTRADA on every child
            ' row inserted below.
            Codigo_Pesquisado = Busca_Identity("TBL_ORDEM_PRODUCAO_TERCEIROS")

            ' A single client-side recordset is reused for both child tables; it is closed and
            ' reopened before each query.
            Dim TbOrdem_Producao_Produto_Produzido As New Recordset

            With TbOrdem_Producao_Produto_Produzido
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos Produzidos."
            Application.DoEvents()

            Dim Sql As String

            With TbOrdem_Producao_Produto_Produzido
                If .State = 1 Then .Close()

                Sql = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & lbl_Cod.Text

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOrdem_Producao_Produto_Produzido, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then

                    Do While Not .EOF
                        ' Each pass re-selects the source rows that match this CD_ENTRADA and
                        ' CD_ITEM, and inserts them under the new key with fresh dates and users.
                        ' Item numbers, lots, quantities and cost values are kept unchanged.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO (CD_ENTRADA,            CD_MATERIAL, CD_ITEM, CD_LOTE,     CD_USUARIO,             CD_USUARIOAT,       DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_PRODUZIDA, DT_CADASTRO, DT_ATUALIZACAO, VL_TOTAL_CUSTO_CONSUMO, VL_UNITARIO_CUSTO_CONSUMO, DS_OBS, NR_QUANTIDADE_SOLICITADA)" &
                                        "SELECT                                            " & CStr(Codigo_Pesquisado) & ", CD_MATERIAL, CD_ITEM, CD_LOTE, " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_PRODUZIDA, GETDATE(),   GETDATE(),      VL_TOTAL_CUSTO_CONSUMO, VL_UNITARIO_CUSTO_CONSUMO, DS_OBS, NR_QUANTIDADE_SOLICITADA" &
                                        " FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")" &
                                        " AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        .MoveNext()
                    Loop
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produto Consumo."
            Application.DoEvents()

            With TbOrdem_Producao_Produto_Produzido
                If .State = 1 Then .Close()

                Sql = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE CD_ENTRADA = " & lbl_Cod.Text

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOrdem_Producao_Produto_Produzido, Sql)

                Sql = String.Empty

                ' Consumption rows are copied the same way, keeping CD_ITEM_PRODUZIDO, so each one
                ' still points at the same item number in the new order.
                If .RecordCount > 0 Then

                    Do While Not .EOF
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO (CD_ENTRADA,            CD_MATERIAL, CD_ITEM, CD_LOTE,     CD_USUARIO,             CD_USUARIOAT,       DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE_FT, NR_QUANTIDADE_APONTADA, VL_CUSTO_MEDIO, VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, VL_CUSTO_TOTAL_QUANTIDADE_FT, CD_ITEM_PRODUZIDO, DS_OBS)" &
                                        "SELECT                                  " & CStr(Codigo_Pesquisado) & ", CD_MATERIAL, CD_ITEM, CD_LOTE, " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", DS_MATERIAL, DS_UNIDADE, GETDATE(),   GETDATE(),      NR_QUANTIDADE_FT, NR_QUANTIDADE_APONTADA, VL_CUSTO_MEDIO, VL_CUSTO_TOTAL_QUANTIDADE_APONTADA, VL_CUSTO_TOTAL_QUANTIDADE_FT, CD_ITEM_PRODUZIDO, DS_OBS" &
                                        " FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")" &
                                        " AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        .MoveNext()
                    Loop
                End If
            End With

            TbOrdem_Producao_Produto_Produzido.Close()

            TbOrdem_Producao_Produto_Produzido = Nothing

            ' If finishing the transaction fails, the routine exits without the success message
            ' and without reloading.
            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            MsgBox("Cópia Efetuada com Sucesso!", vbInformation, My.Application.Info.Title)

            ' Reloads the form after the copy has been committed.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The rollback has its own empty Try, so a failure while cancelling cannot hide the
            ' original error that Trata_Erros reports.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Creates a new order for the quantity still to be produced. Each produced item gets requested
    ''' minus produced, and the linked consumption rows are rescaled to that balance and priced at
    ''' the current average cost.
    ''' </summary>
    Private Sub Gerar_OP_Diferenca_Solicitada()
        Try
            ' Exits silently when no numeric record code is loaded; unlike the copy routine, it
            ' shows no message.
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If

            ' The default button is No, so pressing Enter dismisses the prompt without generating
            ' anything.
            If MsgBox("Quantidade Solicitada a Produzir Inferior ao Solicitado!" & vbNewLine &
                      vbNewLine &
                      "CONFIRMA GERAR ORDEM DE PRODUÇÃO DO SALDO A PRODUZIR?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            If Not Transacao_Iniciar(Me) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando - Cabeçalho."
            Application.DoEvents()

            ' The header insert is identical to the one in Copiar_Registro: status 1, origin 1,
            ' current user, and current dates.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_TERCEIROS (CD_USUARIO,             CD_USUARIOAT,       CD_EMPRESA, CD_FILIAL, CD_STATUS, CD_CLIENTE, DT_ENTRADA, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, VL_ORDEM_PRODUCAO, CD_ORIGEM_DADOS)" &
                                      "SELECT                          " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", CD_EMPRESA, CD_FILIAL, 1,         CD_CLIENTE, DT_ENTRADA, DS_OBS, GETDATE(),   GETDATE(),      VL_ORDEM_PRODUCAO, 1" &
                                      " FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")")

            Codigo_Pesquisado = Busca_Identity("TBL_ORDEM_PRODUCAO_TERCEIROS")

            Dim TbOrdem_Producao_Produto_Produzido As New Recordset

            With TbOrdem_Producao_Produto_Produzido
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' A second recordset is needed because consumption rows are read while the
            ' produced-product recordset is still being walked.
            Dim TbOrdem_Producao_Consumo As New Recordset

            With TbOrdem_Producao_Consumo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Aguarde... Gerando - Produtos Produzidos."
            Application.DoEvents()

            Dim Sql As String

            With TbOrdem_Producao_Produto_Produzido
                If .State = 1 Then .Close()

                Sql = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & lbl_Cod.Text

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOrdem_Producao_Produto_Produzido, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then
                    Dim VL_Item As Long = 0
                    Dim VL_CE_Consumo_Total_Quantidade_Apontada As String = ""
                    Dim VL_Custo_Medio As String = ""

                    Do While Not .EOF
                        frm_Principal.st_Status.Text = "Aguarde... Gerando - Produtos Produzidos."
                        Application.DoEvents()

                        ' Both quantity columns receive the outstanding balance; for example,
                        ' requested 100 and produced 60 give 40 in each. Cost and note columns are
                        ' not listed, so they take whatever the table supplies by default.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO (CD_ENTRADA,            CD_MATERIAL, CD_ITEM, CD_LOTE,     CD_USUARIO,             CD_USUARIOAT,       DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_PRODUZIDA,                            NR_QUANTIDADE_SOLICITADA,                           DT_CADASTRO, DT_ATUALIZACAO)" &
                                                  "SELECT                                            " & CStr(Codigo_Pesquisado) & ", CD_MATERIAL, CD_ITEM, CD_LOTE, " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_SOLICITADA - NR_QUANTIDADE_PRODUZIDA, NR_QUANTIDADE_SOLICITADA - NR_QUANTIDADE_PRODUZIDA, GETDATE(),   GETDATE() " &
                                                  " FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")" &
                                                  " AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        VL_Item = .Fields("CD_ITEM").Value
                        ' Computes the same balance on the client from the current row, as a
                        ' string; it is converted back with CDbl when building the consumption
                        ' insert.
                        VL_CE_Consumo_Total_Quantidade_Apontada = CStr(.Fields("NR_QUANTIDADE_SOLICITADA").Value - .Fields("NR_QUANTIDADE_PRODUZIDA").Value)

                        frm_Principal.st_Status.Text = "Aguarde... Gerando - Produto Consumo."
                        Application.DoEvents()

                        With TbOrdem_Producao_Consumo
                            If .State = 1 Then .Close()

                            ' Fetches only the consumption rows tied to this produced item through
                            ' CD_ITEM_PRODUZIDO.
                            Sql = "SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE CD_ENTRADA = " & lbl_Cod.Text & " AND CD_ITEM_PRODUZIDO = " & CStr(VL_Item)

                            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOrdem_Producao_Consumo, Sql)

                            Sql = String.Empty

                            If .RecordCount > 0 Then

                                Do While Not .EOF
                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio do Produto - " & .Fields("CD_MATERIAL").Value
                                    Application.DoEvents()

                                    ' The comma-to-dot replace keeps the decimal separator valid
                                    ' in SQL when the regional settings format numbers with a
                                    ' comma.
                                    VL_Custo_Medio = Replace(Busca_CustoMedio(CStr(.Fields("CD_MATERIAL").Value), Codigo_Filial), ",", ".")

                                    ' NR_QUANTIDADE_APONTADA becomes NR_QUANTIDADE_FT times the
                                    ' balance; for example, FT 2.5 with a balance of 40 gives 100.
                                    ' The balance is formatted with a dot, and it is also passed
                                    ' as the last argument to Executar_Consulta alongside the ?
                                    ' marker in the total-cost expression. VL_CUSTO_MEDIO takes
                                    ' the freshly fetched average cost.
                                    Executar_Consulta("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO (CD_ENTRADA,            CD_MATERIAL, CD_ITEM, CD_LOTE,     CD_USUARIO,             CD_USUARIOAT,       DS_MATERIAL, DS_UNIDADE, DT_CADASTRO, DT_ATUALIZACAO, NR_QUANTIDADE_FT, NR_QUANTIDADE_APONTADA,                                                     VL_CUSTO_TOTAL_QUANTIDADE_APONTADA,                  VL_CUSTO_MEDIO,    VL_CUSTO_TOTAL_QUANTIDADE_FT, CD_ITEM_PRODUZIDO, DS_OBS)" &
                                                              "SELECT                                  " & CStr(Codigo_Pesquisado) & ", CD_MATERIAL, CD_ITEM, CD_LOTE, " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", DS_MATERIAL, DS_UNIDADE, GETDATE(),   GETDATE(),      NR_QUANTIDADE_FT, NR_QUANTIDADE_FT * " & Replace(CStr(CDbl(VL_CE_Consumo_Total_Quantidade_Apontada)), ",", ".") & ", VL_CUSTO_TOTAL_QUANTIDADE_FT * NR_QUANTIDADE_FT * ?, " & VL_Custo_Medio & ", VL_CUSTO_TOTAL_QUANTIDADE_FT, CD_ITEM_PRODUZIDO, DS_OBS" &
                                                              " FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")" &
                                                              " AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")", CDbl(VL_CE_Consumo_Total_Quantidade_Apontada))

                                    .MoveNext()
                                Loop
                            End If
                        End With

                        ' Advances the outer produced-product loop only after all consumption rows
                        ' for this item have been inserted.
                        .MoveNext()
                    Loop
                End If
            End With

            ' Both recordsets are closed only if open, because closing a closed ADO recordset
            ' raises an error.
            With TbOrdem_Producao_Produto_Produzido
                If .State = 1 Then .Close()
            End With

            TbOrdem_Producao_Produto_Produzido = Nothing

            With TbOrdem_Producao_Consumo
                If .State = 1 Then .Close()
            End With

            TbOrdem_Producao_Consumo = Nothing

            If Not Transacao_Finalizar(Me) Then
                Exit Sub
            End If

            ' Shows the new order's code. The form is not reloaded here, so it stays on the source
            ' record.
            MsgBox("LANÇAMENTO DIFERENÇA DE SALDO GERADA COM SUCESSO!" & vbNewLine &
                   "CÓDIGO: " & CStr(Codigo_Pesquisado), vbInformation, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Closes the form-level recordsets that are still open, drops their references, and then hands
    ''' the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            With TbOrdem_Producao
                If .State = 1 Then .Close()
            End With

            TbOrdem_Producao = Nothing

            With TbOrdem_Producao_Total
                If .State = 1 Then .Close()
            End With

            TbOrdem_Producao_Total = Nothing

            With TbPermissoes
                If .State = 1 Then .Close()
            End With

            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Maps the configured shortcut keys to form actions. Each action fires only when Shift is not
    ''' held, and e.Handled is left False so the key keeps propagating.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = False Then
                e.Handled = False

                Call Novo(0)

                ' Focus moves to the client field only when it is editable after Novo.
                If txt_Cliente.Enabled Then
                    txt_Cliente.Focus()
                End If

            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                e.Handled = False

                Call Gravar(0)

            ElseIf e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                ' When the user has alter permission and btn_Editar is disabled, and
                ' Verifica_Localizar finds the current code in the table, the user is offered a
                ' save before searching. Declining clears the shared ErrorProvider.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_ORDEM_PRODUCAO_TERCEIROS", "CD_ENTRADA", 0) Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If

                ' Any error still flagged on the form, such as from a failed save, cancels the
                ' search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If

                ' frm_Nome is set before the search form opens, and Localizar runs after it
                ' returns to load the chosen order.
                frm_Nome = Me.Name

                Call Centra_Pesquisa(frm_PesqOrdem_Producao_Terceiros, "frm_Ordem_Producao_Terceiros", False, False)

                Call Localizar()

            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                e.Handled = False

                Call Alterar()

            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                e.Handled = False

                Call Excluir()

            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                ' Focus is moved before Cancelar runs.
                If txt_Cliente.Enabled Then
                    txt_Cliente.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                ' Passes both the table name and the SEL_ view name to Informacao_Tabelas.
                Call Informacao_Tabelas(Me, "TBL_ORDEM_PRODUCAO_TERCEIROS", "SEL_ORDEM_PRODUCAO_TERCEIROS")

            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Every key press goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the braced key name returned by Busca_Descricao_Tecla for the shortcut code, so the
    ''' click takes the same path as the shortcut in the KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
