' Runs a customer-event form: its loading, keyboard shortcuts and close checks, plus a button that
' turns the current event into a quote. The quote path reads the customer's defaults from
' SEL_CLIENTES and fills a missing wallet, payment method or freight from
' TBL_CONFIGURACOES_ORCAMENTOS for the current company and branch. It then checks the required
' values and refuses when a quote already exists for the same event and customer. Inside a
' transaction it inserts the TBL_ORCAMENTOS row, reads its identity and links that code back to
' TBL_ENTIDADES_EVENTOS. FormClosing reads TbPermissoes, which Load passes to
' Get_Permissao_Usuario, so Load has to run first.
Imports ADODB

Partial Public Class frm_Clientes_Eventos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level SQL buffer shared by the queries below; each use sets it, runs it, then resets it
    ''' to vbNullString.
    ''' </summary>
    Private sSQL As String

#Region "Declarações"

#End Region

#Region "Atributos"

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Creates one quote from the saved event (lbl_ID) and customer (ed_Cliente). Customer values
    ''' are turned into SQL text so they can be pasted into the INSERT. Every check and lookup runs
    ''' before the transaction starts, so an early Exit Sub leaves nothing to roll back.
    ''' </summary>
    Private Sub btn_Orcamento_Click(sender As Object, e As EventArgs) Handles btn_Orcamento.Click
        Try
            Dim xCarteira As String = ""
            Dim xForma_Pagamento As String = ""
            Dim xFrete As String = ""
            Dim xVendedor As String = ""
            Dim xVendedor_Indicador As String = ""
            Dim xTransportador As String = ""
            Dim xTabela_Preco As String = ""
            Dim xMoeda As String = ""
            Dim xTipo_Orcamento As String = ""

            ' Exits without a message when the event has not been saved yet or no customer code is
            ' loaded, because both values are needed as numeric keys below.
            If Not IsNumeric(lbl_ID.Text) Or Not IsNumeric(ed_Cliente.Text) Then
                Exit Sub
            End If

            Dim xCD_Evento As Long = CLng(lbl_ID.Text)
            Dim xCD_Entidade As Long = CLng(ed_Cliente.Text)

            ' Event types whose flag is False never reach the database queries.
            If X_Permite_Gerar_Orcamento = False Then
                MsgBox("Tipo de Evento não permite gerar orçamento! ", 64 + 0, My.Application.Info.Title)
                Exit Sub
            End If

            ' Contact must be blank or numeric; that is why the later CLng on txt_Contato cannot
            ' fail.
            If Trim(txt_Contato.Text) <> "" And Not IsNumeric(txt_Contato.Text) Then
                MsgBox("Contato inválido! ", 64 + 0, My.Application.Info.Title)
                Exit Sub
            End If

            'Parte 1
            Dim TbEntidade As New ADODB.Recordset
            ' DoEvents lets the status bar repaint before the blocking query runs.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            With TbEntidade

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient


                ' One customer row supplies every default that the INSERT uses, except the status.
                sSQL = "SELECT * FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE = " & xCD_Entidade.ToString()

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEntidade, sSQL)
                sSQL = vbNullString

                With TbEntidade
                    If .RecordCount > 0 Then
                        ' A null column becomes the literal text NULL because each value is pasted
                        ' straight into the INSERT, where it turns into SQL NULL. A null wallet or
                        ' payment method is left blank, so the configured default below is used.
                        xCarteira = If(IsDBNull(.Fields("CD_CARTEIRA").Value), "", .Fields("CD_CARTEIRA").Value)
                        xForma_Pagamento = If(IsDBNull(.Fields("CD_FORMA_PAGAMENTO").Value), "", .Fields("CD_FORMA_PAGAMENTO").Value)
                        xFrete = If(IsDBNull(.Fields("CD_FRETE").Value), "NULL", .Fields("CD_FRETE").Value)
                        xVendedor = If(IsDBNull(.Fields("CD_VENDEDOR").Value), "NULL", .Fields("CD_VENDEDOR").Value)
                        xVendedor_Indicador = If(IsDBNull(.Fields("CD_VENDEDOR_INDICADOR").Value), "NULL", .Fields("CD_VENDEDOR_INDICADOR").Value)
                        xTransportador = If(IsDBNull(.Fields("CD_TRANSPORTADOR").Value), "NULL", .Fields("CD_TRANSPORTADOR").Value)
                        xTabela_Preco = If(IsDBNull(.Fields("CD_TABELA_PRECO").Value), "NULL", .Fields("CD_TABELA_PRECO").Value)
                        xMoeda = If(IsDBNull(.Fields("CD_MOEDA").Value), "NULL", .Fields("CD_MOEDA").Value)
                        xTipo_Orcamento = If(IsDBNull(.Fields("CD_TIPO_ORCAMENTO").Value), "NULL", .Fields("CD_TIPO_ORCAMENTO").Value)

                    End If
                    ' Freight falls back to the configuration only when the customer row existed
                    ' but CD_FRETE was null ("NULL"). When no customer row was found, xFrete stays
                    ' "" and is rejected further down.
                    If Not IsDBNull(xFrete) Then
                        If Trim(xFrete) = "NULL" Then
                            ' The recordset has to be closed before it can be reopened with the
                            ' configuration query.
                            .Close()
                            sSQL = "Select CD_FRETE FROM TBL_CONFIGURACOES_ORCAMENTOS where CD_EMPRESA =" & Codigo_Empresa & " And cd_filial = " & Codigo_Filial
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEntidade, sSQL)
                            ' With no configuration row, or a null configured freight
                            ' (DBNull.ToString gives ""), xFrete becomes "" and the freight check
                            ' stops the process.
                            xFrete = If(.RecordCount > 0, .Fields("CD_FRETE").Value.ToString(), "")
                            sSQL = vbNullString
                            .Close()
                        End If
                    End If
                End With
            End With
            Fechar_Recordset(TbEntidade)
            TbEntidade = Nothing

            'Parte 2
            If Not IsDBNull(xCarteira) Then
                ' This is blank when no customer row was found or its column is null.
                If Trim(xCarteira) = "" Then
                    ' Default wallet comes from the configuration row for Codigo_Empresa and
                    ' Codigo_Filial.
                    xCarteira = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CARTEIRA", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                End If
            Else
                xCarteira = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CARTEIRA", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            End If

            ' Payment method gets the same configuration fallback as the wallet.
            If Not IsDBNull(xForma_Pagamento) Then
                If Trim(xForma_Pagamento) = "" Then
                    xForma_Pagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                End If
            Else
                xForma_Pagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_CONFIGURACOES_ORCAMENTOS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            End If

            ' Wallet, payment method, freight and seller must not be blank. A seller that was null
            ' in the customer row arrives as "NULL", which passes this check and is inserted as
            ' SQL NULL. If the customer row is missing, the seller is "" and the process stops
            ' here. Vendedor_Indicador, transporter, price table, currency and quote type are not
            ' checked at all.
            If Not IsDBNull(xCarteira) Then
                If Trim(xCarteira) = "" Then
                    MsgBox("Cliente não possui carteira cadastrada! ", 64 + 0, My.Application.Info.Title)
                    Exit Sub
                End If
            Else
                MsgBox("Cliente não possui carteira cadastrada! ", 64 + 0, My.Application.Info.Title)
                Exit Sub
            End If

            If Not IsDBNull(xForma_Pagamento) Then
                If Trim(xForma_Pagamento) = "" Then
                    MsgBox("Cliente não possui Forma de pagamento cadastrada! ", 64 + 0, My.Application.Info.Title)
                    Exit Sub
                End If
            Else
                MsgBox("Cliente não possui Forma de pagamento cadastrada! ", 64 + 0, My.Application.Info.Title)
                Exit Sub
            End If

            If Not IsDBNull(xFrete) Then
                If Trim(xFrete) = "" Then
                    MsgBox("Cliente não possui Frete cadastrado! ", 64 + 0, My.Application.Info.Title)
                    Exit Sub
                End If
            Else
                MsgBox("Cliente não possui Frete cadastrado! ", 64 + 0, My.Application.Info.Title)
                Exit Sub
            End If

            If Not IsDBNull(xVendedor) Then
                If Trim(xVendedor) = "" Then
                    MsgBox("Cliente não possui Vendedor cadastrado! ", 64 + 0, My.Application.Info.Title)
                    Exit Sub
                End If
            Else
                MsgBox("Cliente não possui Vendedor cadastrado! ", 64 + 0, My.Application.Info.Title)
                Exit Sub
            End If

            'Parte 3
            Dim tb_Orcamento As New ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            With tb_Orcamento
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Duplicate check: an event and customer pair may have at most one quote in
                ' TBL_ORCAMENTOS.
                sSQL = "SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_EVENTO = " & xCD_Evento.ToString() & " AND CD_ENTIDADE =  " & xCD_Entidade.ToString()
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb_Orcamento, sSQL)
                sSQL = vbNullString

                If .RecordCount > 0 Then
                    ' 48 is the exclamation icon with only an OK button; the message shows the
                    ' existing quote code.
                    MsgBox("Atenção! Orcamento já Gerado com essa Nota!" & vbNewLine & "Código do Lançamento do Pedido: " & .Fields("CD_ORCAMENTO").Value, 48, My.Application.Info.Title)
                    .Close()
                    Exit Sub
                End If

                .Close()
            End With
            tb_Orcamento = Nothing

            ' 36 is a question icon with Yes/No buttons, and vbDefaultButton2 makes No the
            ' default, so pressing Enter cancels.
            If MsgBox("Confirma Geração da Orçamento?", 36 + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            'Parte 8
            Loading_Inicia(False)

            ' The inserts and the update below run inside this transaction. The Catch block
            ' cancels it if any statement throws.
            If Transacao_Iniciar(Me) = False Then
                Exit Sub
            End If

            'Parte 9
            Dim xCD_Status_Padrao As String = ""
            Dim ds_Configuracao = New DataSet()
            ' Default status comes from the first row of the quote configuration. A missing table,
            ' no rows or a non-numeric value falls back to "1", because the value is pasted
            ' unquoted into the INSERT.
            ds_Configuracao = Funcoes.Get_Configuracoes_Orcamentos()
            If ds_Configuracao.Tables.Count > 0 Then
                If ds_Configuracao.Tables(0).Rows.Count > 0 Then
                    xCD_Status_Padrao = ds_Configuracao.Tables(0).Rows(0)("CD_STATUS_PADRAO").ToString()
                End If
            End If
            If Not IsNumeric(xCD_Status_Padrao) Then
                xCD_Status_Padrao = "1"
            End If

            Dim xCD_Orcamento As Long
            Dim xDt_Emissao As String

            'Parte 10
            frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho Orçamento."
            Application.DoEvents()

            ' Takes the event date from the field when it parses as a date, otherwise the server
            ' date from Busca_DataHora_Servidor(1).
            xDt_Emissao = If(String.IsNullOrEmpty(txt_DtEvento.Text) Or Not IsDate(txt_DtEvento.Text), Busca_DataHora_Servidor(1), CDate(txt_DtEvento.Text))

            Dim xData_Servidor As String = Busca_DataHora_Servidor(1)

            'Parte 11
            If Trim(txt_Contato.Text) <> "" Then

                Dim xCD_Contato As Long = CLng(txt_Contato.Text)

                ' INSERT ... SELECT copies CD_ENTIDADE, CD_EVENTO and DT_EVENTO (stored as
                ' DT_EMISSAO) from SEL_ENTIDADES_EVENTOS and adds the collected defaults,
                ' GETDATE() for both timestamps and the fixed texts 'INCLUSOS' and '7 DIAS'. The
                ' values must stay in the same order as the column list. If the view has no
                ' matching row, nothing is inserted.
                CnBanco.Execute("INSERT INTO DBO.TBL_ORCAMENTOS(CD_EMPRESA, CD_FILIAL,     CD_USUARIO,              CD_USUARIOAT,           CD_STATUS,                                       DT_CADASTRO, DT_ATUALIZACAO,              CD_ENTIDADE,  DT_EMISSAO,  CD_FRETE,      CD_VENDEDOR,      CD_EVENTO,   CD_FORMA_PAGAMENTO,      CD_CARTEIRA,   DS_IMPOSTOS, DS_VALIDADE, CD_CONTATO,                     CD_VENDEDOR_INDICADOR,       CD_TABELA_PRECO,      CD_MOEDA,     CD_TIPO_ORCAMENTO,      CD_TRANSPORTADOR) " &
                                "SELECT							   " & Codigo_Empresa & "," & Codigo_Filial & ", " &
                                    Codigo_Usuario & " , " & Codigo_Usuario & ", " & xCD_Status_Padrao & ",    GETDATE(),   GETDATE(),                    CD_ENTIDADE, DT_EVENTO,  " &
                                    xFrete & ", " & xVendedor & " ,  CD_EVENTO, " & xForma_Pagamento & ", " & xCarteira & ", 'INCLUSOS', '7 DIAS', " & xCD_Contato.ToString() & ",     " & xVendedor_Indicador & ", " & xTabela_Preco & ", " & xMoeda & ", " & xTipo_Orcamento & ", " & xTransportador & " FROM DBO.SEL_ENTIDADES_EVENTOS WHERE CD_EVENTO = " & xCD_Evento.ToString() & " AND CD_ENTIDADE = " & xCD_Entidade.ToString())

            Else

                ' Same insert without CD_CONTATO. Here CD_TRANSPORTADOR comes before
                ' CD_TIPO_ORCAMENTO in both the column list and the values, so any edit must keep
                ' the two in step.
                CnBanco.Execute("INSERT INTO DBO.TBL_ORCAMENTOS(CD_EMPRESA, CD_FILIAL,     CD_USUARIO,              CD_USUARIOAT,           CD_STATUS,                                       DT_CADASTRO, DT_ATUALIZACAO,                 CD_ENTIDADE,  DT_EMISSAO,   CD_FRETE,     CD_VENDEDOR,      CD_EVENTO,   CD_FORMA_PAGAMENTO,      CD_CARTEIRA,    DS_IMPOSTOS, DS_VALIDADE,      CD_VENDEDOR_INDICADOR,       CD_TABELA_PRECO,      CD_MOEDA,     CD_TRANSPORTADOR,   CD_TIPO_ORCAMENTO ) " &
                            "SELECT							   " & Codigo_Empresa & "," & Codigo_Filial & ", " &
                                Codigo_Usuario & " , " & Codigo_Usuario & ", " & xCD_Status_Padrao & ",    GETDATE(),   GETDATE(),                    CD_ENTIDADE, DT_EVENTO,  " &
                                xFrete & ", " & xVendedor & " ,  CD_EVENTO, " & xForma_Pagamento & ", " & xCarteira & ", 'INCLUSOS', '7 DIAS',       " & xVendedor_Indicador & ", " & xTabela_Preco & ", " & xMoeda & ", " & xTransportador & ", " & xTipo_Orcamento & "   FROM DBO.SEL_ENTIDADES_EVENTOS WHERE CD_EVENTO = " & xCD_Evento.ToString() & " AND CD_ENTIDADE = " & xCD_Entidade.ToString())

            End If

            ' The new identity keys the GravarMD5 call and the UPDATE that writes the quote code
            ' onto the TBL_ENTIDADES_EVENTOS row, so it must be read right after the INSERT.
            xCD_Orcamento = Busca_Identity("TBL_ORCAMENTOS")

            Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", xCD_Orcamento), "TBL_ORCAMENTOS", "")

            'Parte 5
            CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_EVENTOS SET CD_ORCAMENTO = '" & xCD_Orcamento & "' WHERE CD_EVENTO = " & xCD_Evento.ToString() & " AND CD_ENTIDADE = " & xCD_Entidade.ToString())


            'Parte 12
            'Parte 13
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' The transaction is committed only after the insert, the MD5 step and the link update
            ' have all run.
            If Transacao_Finalizar(Me) = False Then
                Exit Sub
            End If

            Call Loading_Fim(False)
            MsgBox("ORÇAMENTO GERADO COM SUCESSO, CÓDIGO DE LANÇAMENTO: " & xCD_Orcamento, 64 + 0, My.Application.Info.Title)
            xCD_Orcamento = Nothing
            'Parte 14
        Catch ex As Exception
            'Parte 11
            Try
                ' Runs in its own Try so that a failed rollback cannot hide the original error,
                ' which Trata_Erros reports next.
                Transacao_Cancelar(Me)
            Catch ex1 As Exception
                'Nada
            End Try
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' State 1 is ADODB adStateOpen, so only open recordsets are closed before both references are
    ''' released and Libera_Form runs.
    ''' </summary>
    Private Sub frm_Clientes_Eventos_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEntidadeEvento.State = 1 Then TbEntidadeEvento.Close()
            TbEntidadeEvento = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The close prompt appears only for users with the X_Alterar permission. A disabled edit
    ''' button is taken to mean that unsaved editing is in progress.
    ''' </summary>
    Private Sub frm_Clientes_Eventos_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Parte 1
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' 35 is a question icon with Yes/No/Cancel buttons, and vbDefaultButton3 makes
                    ' Cancel the default. Cancel keeps the form open, Yes saves through Gravar(0),
                    ' and No discards the changes, clearing the error provider and disposing the
                    ' form when the MDI parent is closing.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", 35 + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            'Parte 2
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

                'Parte3
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Shortcut keys are compared with the Cd_* key codes, and only when Shift is not held. New and
    ''' Cancel first focus the event date field, if it is enabled, and then run their actions.
    ''' </summary>
    Private Sub frm_Clientes_Eventos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                If txt_DtEvento.Enabled Then txt_DtEvento.Focus()
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_DtEvento.Enabled Then txt_DtEvento.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_EVENTOS", "SEL_ENTIDADES_EVENTOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Clientes_Eventos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press is passed to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Clientes_Eventos_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Permissions are loaded first because FormClosing reads
            ' TbPermissoes.Fields("X_Alterar").
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            'Parte 1
            With TbEntidadeEvento
                ' The shared event recordset is bound to CnBanco with a client-side cursor before
                ' Novo(0) runs.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Assumes the grid has at least three columns; fewer make Columns(2) throw, and the error goes
    ''' to Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter 'column header text alignment 
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter 'column header text alignment 
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft 'column header text alignment 
            ' With AutoGenerateColumns off, data binding keeps the designed columns instead of
            ' adding new ones.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the customer code and name from the frm_Clientes form; ed_Cliente is the code that
    ''' btn_Orcamento_Click later parses as the customer key.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            ed_Cliente.Text = frm_Clientes.lbl_Cod.Text
            lbl_Cliente.Text = frm_Clientes.txt_Entidade.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
