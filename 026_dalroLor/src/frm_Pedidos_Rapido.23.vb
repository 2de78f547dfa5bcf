' Part of the quick order form: it shows the invoice linked to the current order, saves order
' items, and runs the form's lifecycle and keyboard shortcuts. When the product uses batch control
' and automatic batch lookup is configured, item saving repeats, one save per batch, until the
' batch runs out. Toolbar buttons do no work themselves: each sends its configured shortcut key
' through SendKeys, so the KeyDown handler is the one place where New, Save, Search, Edit, Delete,
' Cancel, Info and Exit run. Closing the form saves the grid layout, calls the record-lock routine
' and closes the shared ADO recordsets. The Shown event sets the tab order, reads the
' batch-management setting and disposes the form when the branch has no order configuration.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Security.Cryptography
Imports Newtonsoft
Imports Mivorio.Empresarial.BD.Enumeradores
Imports Mivorio.SuporteOnline
Imports Mivorio.Empresarial.TalsaRo.Lista.Proxy
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios
Imports nMivorio.TabOrder

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

#Region "BUSCAR A NOTA FISCAL"
    ''' <summary>
    ''' Fills lbl_Nota_Fiscal with the number and issue date of the first invoice row whose
    ''' CD_PEDIDO matches lbl_Cod, or clears it when there is none; a non-numeric code, such as an
    ''' unsaved order, makes it return without touching the label.
    ''' </summary>
    Private Sub Get_Nota_Fiscal_OLD()
        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal Vinculada."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            Dim TbItensNota As New ADODB.Recordset
            Dim STSQL As String = ""

            With TbItensNota
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO report an exact RecordCount, which the check
                ' below relies on.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            STSQL = "SELECT ISNULL(NR_DOCUMENTO, 0) AS NR_DOCUMENTO, DT_EMISSAO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_PEDIDO = " & lbl_Cod.Text

            ' Retries the Open for as long as Get_DeadLock returns True and leaves on the first
            ' success; if Get_DeadLock returns False the recordset stays closed, so reading
            ' RecordCount throws and the outer Catch reports it.
            Do
                Try
                    TbItensNota.Open(STSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    Exit Do
                Catch ex As Exception
                    ' The SQL text is appended so the logged error shows the exact command that
                    ' failed.
                    If Not Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbCrLf & "Comando: " & STSQL) Then Exit Do
                End Try
            Loop
            STSQL = String.Empty

            If TbItensNota.RecordCount > 0 Then

                ' Only the first matching row is shown; ISNULL in the query turns a missing
                ' document number into 0.
                lbl_Nota_Fiscal.Text = "Pedido Vinculado a Nota Fiscal : " & TbItensNota.Fields("NR_DOCUMENTO").Value & " Emitida em: " & TbItensNota.Fields("DT_EMISSAO").Value

            Else

                lbl_Nota_Fiscal.Text = ""

            End If

            TbItensNota.Close()
            TbItensNota = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "BUSCAR A NOTA FISCAL"

    ''' <summary>
    ''' Takes the batch-automation path only when the product uses batch control and the automatic
    ''' lookup type is not Nenhum; otherwise it saves the single line with Gravar_Itens(0). A
    ''' non-numeric product code parses to 0 and is passed on as 0.
    ''' </summary>
    Private Sub GravarItens()
        Dim cdProduto As Integer
        Integer.TryParse(Me.txt_Produto.Text, cdProduto)

        If _loteServico.UsaControleLote(cdProduto) AndAlso
            _loteServico.ObterTipoBuscaLoteAutomatica() <> TipoBuscaAutomaticaLote.Nenhum Then

            Me.AutomatizaControleLotes()

        Else
            Me.Gravar_Itens(0)

        End If
    End Sub

    ''' <summary>
    ''' All field checks run before Verifica_ErrorProvider, so the user sees every error icon at
    ''' once; the function returns False when any icon is set, when the user declines the reduced
    ''' quantity, or when the save loop exits early.
    ''' </summary>
    Private Function AutomatizaControleLotes() As Boolean

        If Not IsNumeric(txt_Produto.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If txt_VlUnitario.Text <= 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
        End If

        If txt_NrQuantidade.Text <= 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_Vendedor.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txt_CME.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        ' The expiry check runs only when the batch field is enabled and filled.
        If txt_Lote.Enabled = True And txt_Lote.Text <> "" Then
            If Verifica_Lote_Vencido(txt_Lote.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Lote Informado Está Vencido.", ErrorIconAlignment.MiddleLeft)
            End If
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Dim cdProduto As Integer

        ' When VerificarExistenciaDataLote returns a non-empty value, the requested quantity is
        ' compared with the total balance of all batches. For example, 10 requested against 7 in
        ' stock asks "10.00 … 7.00, finish with 7.00?"; the default button is No, and No returns
        ' False before anything is saved.
        If Not VerificarExistenciaDataLote(Me.txt_Produto.Text, Me.txt_Lote.Text) = "" Then

            Dim qtdeSaldoLotes = BuscarQuantidadeTotalDisponivelLote(Me.txt_Produto.Text)

            If qtdeSaldoLotes < Me.txt_NrQuantidade.Text Then
                If MsgBox(String.Format("Quantidade informada {0} é superior a soma dos lotes {1}, deseja finalizar com {2}?", Format(CDbl(Me.txt_NrQuantidade.Text), "0.00"), Format(CDbl(qtdeSaldoLotes), "0.00"), Format(CDbl(qtdeSaldoLotes), "0.00")),
                                MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                    Return False
                End If
            End If
        End If

        frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação Automática dos Itens"
        System.Windows.Forms.Application.DoEvents()

        ' Each pass saves the current line. When X_Gravar_Produto_Lote is set, RetornarCamposLote
        ' refills the fields for the next pass; when it is not set, the function exits with the
        ' default False and skips ChamarNovoItemEmBranco. The loop repeats while the product uses
        ' batch control and the batch now in txt_Lote still has a quantity above zero.
        Do
            ' The code is parsed again on every pass because RetornarCamposLote may change the
            ' form fields.
            Integer.TryParse(Me.txt_Produto.Text, cdProduto)

            Me.Gravar_Itens(0)

            If Variaveis.X_Gravar_Produto_Lote Then
                RetornarCamposLote(produto)
            Else
                Exit Function
            End If


        Loop While _loteServico.UsaControleLote(cdProduto) AndAlso
            BuscarQuantidadeLote(Me.txt_Produto.Text, Me.txt_Lote.Text) > CDec(0)


        ' A blank item line is prepared only after the batch loop has finished normally.
        ChamarNovoItemEmBranco()

        Return True

    End Function

#End Region

#Region "EVENTOS DO FORMULÁRIO (FORM LOAD, ACTIVATE, CLOSE E KEYDOWN)"
    ''' <summary>
    ''' Runs the cleanup in a fixed order: grid layout first, then the lock routine, which receives
    ''' TbPedidos and so must run before that recordset is closed, then each shared recordset.
    ''' </summary>
    Private Sub frm_Pedidos_Rapido_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If Not Variaveis.SalvouConfiguracaoColunasGrid Then
                Procedures.SalvarConfiguracaoColunasGrid(Me.Name, Me.dgv_Detalhamento, False)
            End If

            Set_Registro_Bloqueado(True, 0, TbPedidos, Me)

            ' State 1 is adStateOpen; only open recordsets are closed, because calling Close on a
            ' closed ADO recordset raises an error.
            If TbPedidos.State = 1 Then
                TbPedidos.Close()
            End If
            TbPedidos = Nothing

            If TbPedidosItens.State = 1 Then
                TbPedidosItens.Close()
            End If
            TbPedidosItens = Nothing

            If TbPedidos_Total.State = 1 Then
                TbPedidos_Total.Close()
            End If
            TbPedidos_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            ' Vl_Pre_Emprego is reset to 0 when the form closes.
            Vl_Pre_Emprego = 0

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Shortcuts act only when Shift is not held; the first matching key runs its action and exits.
    ''' Handled stays False, so the key event is not marked as handled.
    ''' </summary>
    Private Sub frm_Pedidos_Rapido_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                ' After New, focus goes to the customer field unless focoProduto asks for the
                ' product field.
                If txt_Cliente.Enabled = True And focoProduto = False Then
                    txt_Cliente.Focus()
                ElseIf focoProduto = True Then
                    txt_Produto.Focus()
                End If
                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                ' The save is blocked when Verifica_Minimo_Pedido returns False.
                If Verifica_Minimo_Pedido() = False Then Exit Sub
                Gravar(0)
                Exit Sub
            End If

            ' If the user has X_ALTERAR permission, an edit is in progress (btn_Editar disabled)
            ' and the order code exists in TBL_PEDIDOS, the user is offered a save first;
            ' answering No clears the error icons. Any remaining error then stops the search.
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_PEDIDOS", "CD_PEDIDO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                If Verifica_Minimo_Pedido() = False Then Exit Sub
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                Variaveis.frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqPedidos, "frm_Pedidos_Rapido", False, False)
                ' Resets the grid position before Localizar loads the order chosen in the search
                ' form.
                Linha_Atual = 0
                iTopRow = 0
                Localizar()
                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the customer field before Cancelar runs.
                If txt_Cliente.Enabled = True Then
                    txt_Cliente.Focus()
                End If
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_PEDIDOS", "SEL_PEDIDOS")
                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Pedidos_Rapido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            ' Enter_Tab receives every key press on the form, with the form and the event args.
            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try

            ' Busca_Descricao_Tecla gives the key name and the braces form SendKeys syntax, so a
            ' click runs the same KeyDown branch as the shortcut key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' frm_Chamou records this form before the search key is sent.
            Variaveis.frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Pedidos_Rapido_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            ' AcrossFirst orders tab stops across each row before moving down.
            Dim t1 As New TabOrderManager(Me)

            t1.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            Dim DsConfigFaturamento As New Data.DataSet

            DsConfigFaturamento = Funcoes.Get_Configuracoes_Faturamento

            If DsConfigFaturamento.Tables.Count > 0 Then
                If DsConfigFaturamento.Tables(0).Rows.Count > 0 Then
                    ' Only the first row of the first table is read, and the column value is
                    ' stored as text.
                    X_Utiliza_Gerenciamento_Lotes =
                    DsConfigFaturamento.Tables(0).Rows(0).Item("X_UTILIZA_GERENCIAMENTO_LOTES").ToString
                End If
            End If


            ' With no order configuration row for the current company and branch, the form shows a
            ' warning and disposes itself; Exit Sub stops the automatic lookup below.
            If Busca_Count("TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial) <= 0 Then
                MsgBox("Configuração dos Pedidos não Configurado para a Filial Atual!" & vbCrLf &
                       "Verifique as Configurações [Menu / Faturamento / Pedidos / Configurações].", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                MyBase.Dispose()
                Exit Sub
            End If

            ' When the form was opened from a registration screen with a searched code above 0,
            ' that order is loaded right away.
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
