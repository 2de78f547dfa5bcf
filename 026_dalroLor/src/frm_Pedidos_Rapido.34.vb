' Runs the header action buttons and several field events of the quick order form. They move an
' order's status forward or back, mark it as lost, open the linked invoice, validate and search
' the obra and almoxarifado fields, and open helper forms. Almost every handler reads the order
' code from lbl_Cod and exits quietly when it is not numeric, so nothing runs until an order is
' loaded. Other forms receive their context through shared variables such as frm_Nome, frm_Chamou
' and Codigo_Pesquisado, which are set before a child form opens. After a status change, the
' handler stores the order code in Codigo_Pesquisado and calls Localizar to reload the order.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Interfaces.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

#Region "Botões de Navegação"

#Region "Bloco de Navegação por Seção do Cabeçalho"

    ''' <summary>
    ''' Moves the order's status forward in four steps: a lock check, a check against the
    ''' finalization status, a per-user permission check, and then Atualiza_Status_Pedido with the
    ''' restriction flag. The order is reloaded only when that call returns True.
    ''' </summary>
    Private Sub btn_Atualiza_Status_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Atualiza_Status.Click
        Dim xStatus As String
        Dim rsConsulta As DataSet
        Dim xRestricaoStatus As Boolean

        Try

            ' Stops when Set_Registro_Bloqueado returns True for this order table. The back-status
            ' handler below does not make this call.
            If Set_Registro_Bloqueado(True, 1, TbPedidos, Me) Then Exit Sub

            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            If IsNumeric(ed_Status.Text) = False Then Exit Sub
            If IsNumeric(txt_Cliente.Text) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Status de Finalização."
            Application.DoEvents()

            ' Looks up the code flagged X_FINALIZACAO = 1 and compares it as text with ed_Status.
            ' For example, a current status "7" and a returned "7" block the update.
            xStatus = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_FINALIZACAO = 1", "", "")

            If ed_Status.Text = xStatus Then
                MsgBox("Pedido já Finalizado! Impossível Atualizar Status.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' A Codigo_Usuario of 0 skips the permission lookup and jumps straight to reading the
            ' configuration at Segue.
            If Codigo_Usuario = 0 Then GoTo Segue

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão de Status do Usuário."
            Application.DoEvents()

            ' Permission exists only when TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO has a row pairing
            ' this user with the current status. In VB an empty string equals Nothing, so an empty
            ' lookup result also counts as no permission.
            xStatus = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO", "CD_CODUSUARIO = " & Codigo_Usuario & " AND CD_STATUS = " & ed_Status.Text, "", "")
            If xStatus = Nothing Then
                MsgBox("Usuário sem Permissão para Atualizar o Status Atual!.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

Segue:
            rsConsulta = New DataSet
            ' xRestricaoStatus stays False unless the configuration returns at least one row. The
            ' X_USA_RESTRICAO text is converted implicitly to Boolean, so "True" or a nonzero
            ' number gives True.
            rsConsulta = Get_Configuracoes_Pedidos()

            If rsConsulta.Tables.Count > 0 Then
                If rsConsulta.Tables(0).Rows.Count > 0 Then
                    xRestricaoStatus = rsConsulta.Tables(0).Rows(0).Item("X_USA_RESTRICAO").ToString()
                End If
            End If

            ' The client's name is fetched from TBL_ENTIDADES using the code in txt_Cliente. It is
            ' passed along with the order code, the status code, the status label and the form
            ' name.
            If Atualiza_Status_Pedido(lbl_Cod.Text, ed_Status.Text, lbl_Status.Text, Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", ""), Me.Name, xRestricaoStatus) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the forward handler but calls Voltar_Status_Pedido to step the status back. It runs
    ''' the same finalization and permission checks, without the lock check.
    ''' </summary>
    Private Sub btn_Voltar_Status_Click(sender As Object, e As EventArgs) Handles btn_Voltar_Status.Click
        Dim xStatus As String
        Dim xConsulta As DataSet
        Dim xRestricaoStatus As Boolean

        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(ed_Status.Text) Then Exit Sub
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Status de Finalização."
            Application.DoEvents()

            xStatus = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_FINALIZACAO = 1", "", "")

            If ed_Status.Text = xStatus Then
                MsgBox("Pedido já Finalizado! Impossível Atualizar Status.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Codigo_Usuario = 0 Then GoTo Segue

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão de Status do Usuário."
            Application.DoEvents()

            xStatus = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_USUARIOS_FLUXOGRAMA_FATURAMENTO", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & " AND CD_STATUS = " & ed_Status.Text, "", "")
            If xStatus = Nothing Then
                MsgBox("Usuário sem Permissão para Atualizar o Status Atual!.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

Segue:
            xConsulta = New DataSet
            xConsulta = Get_Configuracoes_Pedidos()

            If xConsulta.Tables.Count > 0 Then

                If xConsulta.Tables(0).Rows.Count > 0 Then
                    xRestricaoStatus = xConsulta.Tables(0).Rows(0).Item("X_USA_RESTRICAO").ToString()
                End If

            End If

            If Voltar_Status_Pedido(lbl_Cod.Text, ed_Status.Text, lbl_Status.Text, Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = " & txt_Cliente.Text, "", ""), Me.Name, xRestricaoStatus) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Marks the order as lost, in this order: refuse if a billed fiscal document is linked, refuse
    ''' if the user lacks cancel permission, ask for confirmation, find the lost status, require a
    ''' reason, then write the note and the status in one UPDATE.
    ''' </summary>
    Private Sub btn_Status_Perdido_Click(sender As Object, e As EventArgs) Handles btn_Status_Perdido.Click
        Dim xStatusPerdido As String
        Dim xMotivo As String
        Dim xObservacao As String

        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If ValidarPedidoENotaFaturada() Then
                MsgBox("Atenção!" & vbNewLine & "Pedido possui DOCUMENTO FISCAL faturado vinculado, o pedido nao pode ser CANCELADO!",
                       vbInformation,
                       My.Application.Info.Title)
                Exit Sub
            End If

            If Not X_Permite_Cancelar_Pedido Then
                MsgBox("Atenção!" & vbNewLine & "Usuário SEM PERMISSÃO para Cancelar Pedido!", vbInformation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Atualizar Status do Pedido para [PERDIDO]?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Perdido."
            Application.DoEvents()

            ' The status flagged X_PERDIDO = 1 must be numeric because it is placed unquoted into
            ' the UPDATE below.
            xStatusPerdido = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_PERDIDO = 1", "", "")

            If Not IsNumeric(xStatusPerdido) Then

                MsgBox("Nenhum Status de Perdido Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub

            End If

            xMotivo = ""
            ' InputBox returns an empty string when the user cancels, so cancelling is rejected
            ' the same way as a blank reason.
            xMotivo = InputBox("Digite o Motivo : ", "Motivo")

            If Trim(xMotivo) = "" Then

                MsgBox("O Motivo deve ser Informado! Operação não Realizada.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Observação Interna do Pedido."
            Application.DoEvents()

            xObservacao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS_INTERNA", "TBL_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")

            ' A separating space is added only when a note already exists. For example, "Cliente
            ' ligou" plus reason "Preço" becomes "Cliente ligou Motivo Pedido Perdido: Preço",
            ' while an empty note yields only the "Motivo Pedido Perdido: Preço" part.
            If Trim(xObservacao) <> "" Then
                xObservacao = xObservacao & " "
            End If

            xObservacao = xObservacao & "Motivo Pedido Perdido: " & xMotivo

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido."
            Application.DoEvents()

            ' Single quotes in the note are doubled so the text stays a valid SQL string literal.
            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET DS_OBS_INTERNA = '" & Replace(xObservacao, "'", "''") & "', CD_STATUS = " & xStatusPerdido & " WHERE CD_PEDIDO = " & lbl_Cod.Text)

            MsgBox("Status do Pedido Atualizado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the repository finds a fiscal note linked to the order and its Status
    ''' is 2. No linked note, or any other status, returns False. The caller has already checked
    ''' lbl_Cod with IsNumeric before CInt runs.
    ''' </summary>
    Private Function ValidarPedidoENotaFaturada()

        Dim codPedido As Integer = CInt(lbl_Cod.Text)
        Dim nota As NotaFiscal = _repositorioFaturamento.ObterStatusNotaFiscalVinculadaPedido(codPedido)

        If Not IsNothing(nota) Then
            If nota.Status = 2 Then
                Return True
            End If
        End If

        Return False

    End Function

    Private Sub btn_GerarAdiantamentoDeCliente_Click(sender As Object, e As EventArgs) Handles btn_GerarAdiantamentoDeCliente.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            ' A total of zero or less stops silently. Text that CDbl cannot convert raises an
            ' exception, which the Catch reports.
            If CDbl(ed_VlTotalNF.Text) <= 0 Then Exit Sub

            frm_Nome = Me.Name

            CentraMDIFilho(frm_Principal, frm_Financeiro_Conta_Corrente_Transferencias, 2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Orcamento_Click(sender As Object, e As EventArgs) Handles btn_Orcamento.Click
        Gera_Orcamento_Dav()
    End Sub

    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

        frm_Chamou = Me.Name
        Centra_Detalhamento(frm_Importar_Arquivos, 0)

    End Sub

    ''' <summary>
    ''' Codigo_Pesquisado is reset to 0 first, so only a positive value present after
    ''' Centra_Detalhamento returns triggers the reload, not a leftover from earlier.
    ''' </summary>
    Private Sub btn_Importar_Lancamentos_Anteriores_Click(sender As Object, e As EventArgs) Handles btn_Importar_Lancamentos_Anteriores.Click
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0
        Centra_Detalhamento(frm_Importa_Dados_Ultimos_Lancamentos, 1)
        If Codigo_Pesquisado > 0 Then Localizar()
    End Sub

    Private Sub btn_Reprocessar_Impostos_Grade_Tributaria_Click(sender As Object, e As EventArgs) Handles btn_Reprocessar_Impostos_Grade_Tributaria.Click
        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
        ' Reprocessing is allowed only when Verifica_Dias_Alterar_Dados accepts the order's
        ' registration date shown in lbl_DtCadastro.
        If Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then Exit Sub

        Reprocessar_Impostos_Grade_Tributaria(Me, 0, lbl_Cod.Text, txt_Cliente.Text)
    End Sub

#End Region

#End Region

#Region "Gotfocus"


    ''' <summary>
    ''' Opens the fiscal document linked to the order. When tipoNf is 1 it reads TBL_NOTAS_EMITIDAS
    ''' and opens frm_Outras_Notas. Otherwise it reads TBL_NOTAS_FATURAMENTO and opens
    ''' frm_Notas_Faturamento. In both cases frm_Nome, frm_Chamou and Codigo_Pesquisado are set
    ''' before the form opens.
    ''' </summary>
    Private Sub lbl_Nota_Fiscal_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lbl_Nota_Fiscal.LinkClicked
        Dim xNota As String

        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal Vinculada."
            Application.DoEvents()

            If tipoNf = 1 Then

                Dim nota As Integer = retornarValorConsulta(Of Integer)($"SELECT CD_NOTA FROM TBL_NOTAS_EMITIDAS WHERE CD_PEDIDO = {lbl_Cod.Text}",
                                                                        0, False)

                ' Only a positive note code opens the form, so an order without a linked note does
                ' nothing.
                If nota > 0 Then
                    frm_Nome = "CHAMOU_CADASTRO"
                    frm_Chamou = Me.Name
                    Codigo_Pesquisado = nota

                    CentraMDIFilho(frm_Principal, frm_Outras_Notas, 1)
                End If

            Else

                xNota = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", "CD_PEDIDO = " & lbl_Cod.Text, "", "")

                ' A non-numeric lookup result, such as an empty string when no note is linked,
                ' leaves the form closed.
                If IsNumeric(xNota) Then
                    frm_Nome = "CHAMOU_CADASTRO"
                    frm_Chamou = Me.Name
                    Codigo_Pesquisado = xNota
                    CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 1)
                End If

            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Motivo_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.GotFocus
        ComFocus(Me, txt_Motivo_VlUnitario, "Motivo Valor Unitário Abaixo Valor Mínimo Permitido", 0)
    End Sub

    Private Sub txt_Motivo_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.LostFocus
        SemFocus(Me, txt_Motivo_VlUnitario, 1)
    End Sub

    Private Sub txt_Motivo_VlUnitario_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Motivo_VlUnitario.Validating

        ' Text equal to txt_DescCampo bypasses validation, so the error icon is neither set nor
        ' cleared.
        If txt_Motivo_VlUnitario.Text = txt_DescCampo Then Exit Sub

        ' A blank reason shows the error icon but does not set e.Cancel, so focus can still leave
        ' the field.
        If Trim(txt_Motivo_VlUnitario.Text) = "" Then

            Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        Else

            Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    Private Sub txt_Obra_GotFocus(sender As Object, e As EventArgs) Handles txt_Obra.GotFocus
        ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Obra_LostFocus(sender As Object, e As EventArgs) Handles txt_Obra.LostFocus
        SemFocus(Me, txt_Obra, 1)
    End Sub

    Private Sub txt_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Obra.KeyPress
        ' The typed character is replaced by the character whose code Numeros returns, so Numeros
        ' decides which keys reach the field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            ' Only the key whose code is held in Cd_Campo_Pesq opens the obra search; every other
            ' key passes through.
            If e.KeyCode <> Cd_Campo_Pesq Then Exit Sub

            btn_Obra_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a numeric obra code against TBL_OBRAS and shows its description. An unknown code
    ''' keeps focus in the field, and non-numeric text clears the description without querying.
    ''' </summary>
    Private Sub txt_Obra_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
        Dim i_Obra As String
        Dim Rst_Obra As ADODB.Recordset

        Try

            If txt_Obra.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Obra.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Rst_Obra = New ADODB.Recordset
                Rst_Obra.ActiveConnection = CnBanco
                Rst_Obra.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                i_Obra = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text

                ' Retries opening the recordset for as long as Get_DeadLock returns True. The loop
                ' ends on a successful open or when Get_DeadLock returns False.
                Do While True
                    Try
                        Rst_Obra.Open(i_Obra, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Exit Do
                    Catch ex As Exception
                        If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex.Message & vbNewLine & "Comando: " & i_Obra) = False Then Exit Do
                    End Try
                Loop

                i_Obra = ""

                ' The client-side cursor set above lets RecordCount report the actual row count.
                ' Zero rows sets the error and e.Cancel, which keeps focus in txt_Obra.
                If Rst_Obra.RecordCount = 0 Then

                    Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else

                    lbl_Obra.Text = Rst_Obra.Fields("DS_OBRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' The recordset is closed on both the found and not-found paths before the
                ' reference is released.
                Rst_Obra.Close()
                Rst_Obra = Nothing

            Else

                ' Empty or non-numeric text clears the description and the error icon without
                ' running a query.
                lbl_Obra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Obra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Obra.Click
        Try

            ' frm_Nome is given the "_Obras" suffix, for example "frm_Pedidos_Rapido_Obras",
            ' before the standard search form opens for frm_Obras.
            frm_Nome = Me.Name & "_Obras"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Almoxarifado.GotFocus
        ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Almoxarifado.KeyDown

        Try

            ' Like the obra field, only the Cd_Campo_Pesq key opens the almoxarifado search; other
            ' keys are ignored here.
            If e.KeyCode <> Cd_Campo_Pesq Then Exit Sub

            btn_Almoxarifado_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Almoxarifado.LostFocus
        SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

#End Region

End Class
