' Part of the purchase-order form: it fills order fields from supplier defaults, the latest
' currency quote and the current user's settings, and routes keyboard shortcuts and toolbar
' buttons to the form's actions. Each lookup opens a client-side ADODB recordset on the shared
' CnBanco connection, shows its progress on frm_Principal's status bar, and sends exceptions to
' Trata_Erros with the method name. Buttons never act directly: each one sends its configured key
' with SendKeys, so the KeyDown handler runs the same code for mouse and keyboard. On close, the
' notes text is written back to the order before Set_Registro_Bloqueado runs and the form's
' recordsets are closed and released.
Imports System.ComponentModel
Imports ADODB
Imports System.Linq

Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads one row from SEL_FORNECEDORES for the supplier code and copies its defaults into the
    ''' carteira, payment form, freight and transporter fields. A carteira or payment code is kept
    ''' only if it is numeric and its Validar function returns more than zero; otherwise both the
    ''' text box and its label are cleared.
    ''' </summary>
    Private Sub Get_Dados_Padrao_Fornecedor()
        ' Declared outside the Try so the Catch block can pass it to Fechar_Recordset.
        Dim TbFornecedores As ADODB.Recordset = Nothing
        Try

            ' The supplier text is concatenated straight into the WHERE clause, so only text that
            ' IsNumeric accepts reaches the query.
            If Not IsNumeric(txt_Fornecedor.Text) Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Padrão."
            ' Lets the status bar repaint before the blocking query runs.
            Application.DoEvents()
            TbFornecedores = New ADODB.Recordset
            Dim SqlFornecedor As String = ""

            With TbFornecedores
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' check below relies on.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            SqlFornecedor = "SELECT CD_FRETE, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_OBS, CD_TRANSPORTADOR FROM DBO.SEL_FORNECEDORES WHERE CD_ENTIDADE  = " & txt_Fornecedor.Text
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFornecedores, SqlFornecedor)
            SqlFornecedor = String.Empty

            ' Only the first row is read. With no row, every field keeps its old value and the
            ' freight handler is not run.
            If TbFornecedores.RecordCount > 0 Then

                If IsNumeric(TbFornecedores.Fields("CD_CARTEIRA").Value) Then
                    ' For example, a CD_CARTEIRA of 7 that ValidarCarteira rates at 0 clears both
                    ' the field and its label, even though the value is numeric.
                    If ValidarCarteira(TbFornecedores.Fields("CD_CARTEIRA").Value) > 0 Then
                        txt_Carteira.Text = TbFornecedores.Fields("CD_CARTEIRA").Value
                        lbl_Carteira.Text = TbFornecedores.Fields("DS_CARTEIRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_Carteira.Text = ""
                        lbl_Carteira.Text = ""
                    End If
                Else
                    txt_Carteira.Text = ""
                    lbl_Carteira.Text = ""
                End If


                If IsNumeric(TbFornecedores.Fields("CD_FORMA_PAGAMENTO").Value) Then
                    If ValidarFormaDePagamento(TbFornecedores.Fields("CD_FORMA_PAGAMENTO").Value) > 0 Then
                        txt_FrPagto.Text = TbFornecedores.Fields("CD_FORMA_PAGAMENTO").Value
                        lbl_FrPagto.Text = TbFornecedores.Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        txt_FrPagto.Text = ""
                        lbl_FrPagto.Text = ""
                    End If
                Else
                    txt_FrPagto.Text = ""
                    lbl_FrPagto.Text = ""
                End If

                If IsNumeric(TbFornecedores.Fields("CD_FRETE").Value) Then
                    txt_Frete.Text = TbFornecedores.Fields("CD_FRETE").Value
                Else
                    ' A null or non-numeric CD_FRETE sets freight type 1.
                    txt_Frete.Text = 1
                End If

                If IsNumeric(TbFornecedores.Fields("CD_TRANSPORTADOR").Value) Then
                    ' Txt_DescCampo is reset, and the transporter Validating handler is then
                    ' called directly with a new CancelEventArgs. Its Cancel result is not checked
                    ' here.
                    Txt_DescCampo = ""
                    txt_Transportador.Text = TbFornecedores.Fields("CD_TRANSPORTADOR").Value
                    Dim eTra As New CancelEventArgs
                    txt_Transportador_Validating(Me, eTra)
                End If
                ' A non-null supplier note is shown in a blocking message box before the freight
                ' handler runs.
                If Not IsDBNull(TbFornecedores.Fields("DS_OBS").Value) Then MsgBox(TbFornecedores.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                Txt_DescCampo = ""
                frm_Principal.st_Status.Text = "Definindo Tipo de Frete."
                Dim cFre As New CancelEventArgs
                ' Runs for both a supplier freight code and the default of 1.
                txt_Frete_Validating(Me, cFre)
            End If
            TbFornecedores.Close()
            TbFornecedores = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            ' The normal Close is skipped when an exception is thrown, so the recordset is handed
            ' to Fechar_Recordset here.
            Fechar_Recordset(TbFornecedores)
        End Try
    End Sub
    ''' <summary>
    ''' Fills txt_VlCotacao for the currency in txt_Moeda. The emission date must be a valid date
    ''' for the lookup to run, but the query filters only by currency. Either failed check exits
    ''' with the quote unchanged.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()
        Try
            If Not IsNumeric(txt_Moeda.Text) Then
                Exit Sub
            End If

            If Not IsDate(txt_DtEmissao.Text) Then
                Exit Sub
            End If
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            Application.DoEvents()
            ' The count and the lookup take only positive quotes, newest DT_COTACAO first. With
            ' quotes of 5.10 and then 5.25, the field gets 5.25. A currency with no positive quote
            ' gets 1.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & " ") > 0 Then
                txt_VlCotacao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
            Else
                txt_VlCotacao.Text = 1
            End If
            Call Formata_Campos()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads two permission flags for Codigo_Usuario into form-level variables. If the user has no
    ''' row, both keep their previous values. A null flag makes CBool throw, which ends in
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()
            Dim TbConfiguracoes As New ADODB.Recordset
            Dim SqlConfiguracoes As String = ""

            With TbConfiguracoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Codigo_Usuario is concatenated into the SQL text as it stands.
            SqlConfiguracoes = "SELECT X_PERMITIR_IMPRESSAO_ORDEM_COMPRA_SEM_AUTORIZACAO, X_PERMITIR_ALTERAR_ORDEM_COMPRA_AUTORIZADA FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbConfiguracoes, SqlConfiguracoes)
            SqlConfiguracoes = String.Empty

            If TbConfiguracoes.RecordCount > 0 Then
                X_Impressao_Sem_Autorizacao = CBool(TbConfiguracoes!X_PERMITIR_IMPRESSAO_ORDEM_COMPRA_SEM_AUTORIZACAO.Value)
                X_Permite_Alterar_OC_Autorizada_Usuario = CBool(TbConfiguracoes!X_PERMITIR_ALTERAR_ORDEM_COMPRA_AUTORIZADA.Value)
            End If

            TbConfiguracoes.Close()
            TbConfiguracoes = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' If lbl_Cod holds a numeric order code, the notes box is written to DS_OBS on every close,
    ''' whether or not the rest of the order was saved. Cleanup then calls Set_Registro_Bloqueado
    ''' with TbOrdemCompra and closes the recordsets before Libera_Form.
    ''' </summary>
    Private Sub frm_Compras_Ordem_Compra_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Dim CmdObs As New ADODB.Command
                With CmdObs
                    .ActiveConnection = CnBanco
                    .CommandText = "UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET DS_OBS = ? WHERE CD_ORDEM_COMPRA = ?"
                    ' ADO rejects a variable-length parameter of size 0, so an empty notes box
                    ' (length 0) gets size 1, while 250 characters give size 250.
                    .Parameters.Append(.CreateParameter("DS_OBS", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(txt_OBS.Text)), txt_OBS.Text))
                    ' adBigInt has a fixed size, so 0 is passed. CLng accepts the label text
                    ' because it passed IsNumeric.
                    .Parameters.Append(.CreateParameter("CD_ORDEM_COMPRA", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, CLng(lbl_Cod.Text)))
                    .Execute()
                End With
            End If
            ' Runs while TbOrdemCompra is still open, because the recordset is passed to it.
            Call Set_Registro_Bloqueado(True, 0, TbOrdemCompra, Me)
            ' State 1 is adStateOpen. Only open recordsets are closed, because closing an already
            ' closed ADO recordset raises an error.
            If TbOrdemCompra.State = 1 Then TbOrdemCompra.Close()
            TbOrdemCompra = Nothing
            If TbOrdemCompra_Total.State = 1 Then TbOrdemCompra_Total.Close()
            TbOrdemCompra_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Matches the pressed key against the configured Cd_* codes, acting only when Shift is not
    ''' held. e.Handled is left False, so the key is not consumed.
    ''' </summary>
    Private Sub frm_Compras_Ordem_Compra_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before the search opens, a user with X_ALTERAR whose form is in edit mode
                ' (btn_Editar disabled) and whose record Verifica_Localizar accepts is asked
                ' whether to save. The default answer is No, which clears the error icons.
                If TbPermissoes!X_ALTERAR.Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_COMPRAS_ORDEM_COMPRA", "CD_ORDEM_COMPRA", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' When Verifica_ErrorProvider returns True, for example after a save that left
                ' validation errors, the search is abandoned and the user stays on the record.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    Exit Sub
                End If
                ' frm_Nome is set to this form's name before the search form opens. The Shown
                ' handler reads the same variable to decide whether to load a record.
                Variaveis.frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqCompras_Ordem_Compra, "frm_Compras_Ordem_Compra", False, False)
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus is moved to the code field before Cancelar runs.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_COMPRAS_ORDEM_COMPRA", "SEL_COMPRAS_ORDEM_COMPRA")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Compras_Ordem_Compra_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Busca_Descricao_Tecla supplies the key name, and the braces form SendKeys syntax, so a name
    ''' such as F5 is sent as {F5}. The key then reaches KeyDown, which means the button and the
    ''' shortcut share one path. SendKeys queues the key, so the action runs after this handler
    ''' returns.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Only the search button records frm_Chamou before sending its key.
            Variaveis.frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the form was opened with frm_Nome set to "CHAMOU_CADASTRO" and Codigo_Pesquisado is
    ''' positive, Localizar loads that record as soon as the form appears. Any other frm_Nome value
    ''' leaves the form empty.
    ''' </summary>
    Private Sub frm_Compras_Ordem_Compra_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
