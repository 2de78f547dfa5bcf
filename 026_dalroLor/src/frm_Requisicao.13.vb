' Checks and fills the lookup fields of the requisition form. Each code field pairs
' ComFocus/SemFocus on focus changes, passes keystrokes through Numeros, and treats the
' Cd_Campo_Pesq key as a click on its search button. Each Validating handler runs a one-row query
' over ConexaoBd.CnBanco, then either fills the description label or marks the field through
' frm_Principal.ErrorProvider. Search buttons set the shared frm_Nome before calling
' Centra_Pesquisa. The txt_Ordem_Servico check chains into client validation by copying the
' order's client code into txt_Cliente. Most handlers wrap their work in Try and pass exceptions
' to Trata_Erros instead of letting them escape the event.
Imports System.Windows.Forms
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the code in txt_Vendedor among TBL_ENTIDADES rows with X_VENDEDOR = 1 and shows its
    ''' DS_ENTIDADE in lbl_Vendedor. An unknown code sets the error icon and cancels, so focus stays
    ''' in the box. Text equal to Variaveis.txt_DescCampo skips the check. Non-numeric text,
    ''' including empty, clears the label and the error and lets focus leave.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            If Me.txt_Vendedor.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                ' DoEvents lets the status-bar text repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count.
                    ' Server-side cursors can report -1, which the = 0 test below would treat as a
                    ' found row.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Example: code 25 gives "... WHERE CD_ENTIDADE = 25 AND X_VENDEDOR = 1"
                    ' followed by whatever Get_Filtro_Entidade_Filial(Me) returns. An entity
                    ' without the vendor flag, or one excluded by that filter, therefore counts as
                    ' not found.
                    Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Me.txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
                    ' Besides the recordset and the SQL, Abrir_RecordSet receives the current
                    ' method's name, this form's name and a literal 0, as in every lookup of this
                    ' class.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancel keeps focus in the field until a known code or a non-numeric
                        ' value is entered.
                        e.Cancel = True
                    Else
                        ' A NULL description is shown as empty text.
                        Me.lbl_Vendedor.Text = Texto_Campo(Rst, "DS_ENTIDADE")
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                Me.lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' The exception is reported with the method name and then swallowed. Focus moves on
            ' unless Cancel had already been set before the failure.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            ' Unlike the other search buttons here, frm_Nome gets a "_Vendedor" suffix, and the
            ' search form's caption is set before Centra_Pesquisa shows it.
            frm_Nome = Me.Name & "_Vendedor"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Ordem_Producao_GotFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Producao.GotFocus
        ' The hint text and the 1 go to ComFocus, and the LostFocus handler passes the same 1 to
        ' SemFocus.
        Call ComFocus(Me, txt_Ordem_Producao, "Código da Ordem de Produção.", 1)
    End Sub

    Private Sub txt_Ordem_Producao_LostFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Producao.LostFocus
        Call SemFocus(Me, txt_Ordem_Producao, 1)
    End Sub

    Private Sub txt_Ordem_Producao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ordem_Producao.KeyPress
        ' The typed key is replaced by the character whose code Numeros returns for the key's
        ' code, so that routine decides which keys the field accepts.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ordem_Producao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Ordem_Producao.KeyDown
        Try
            ' The key code held in Cd_Campo_Pesq works as a shortcut for the search button; the
            ' KeyEventArgs is passed through as the click's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Ordem_Producao_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as the vendedor check, but queries SEL_ORDEM_PRODUCAO by CD_ENTRADA
    ''' with no extra filter, and the label shows the DS_ENTIDADE of the matching row.
    ''' </summary>
    Private Sub txt_Ordem_Producao_Validating(sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Ordem_Producao.Validating
        Try
            If Me.txt_Ordem_Producao.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Ordem_Producao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Produção."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_ENTIDADE FROM DBO.SEL_ORDEM_PRODUCAO WHERE CD_ENTRADA = " & Me.txt_Ordem_Producao.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Producao, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Ordem_Producao.Text = Texto_Campo(Rst, "DS_ENTIDADE")
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Producao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                Me.lbl_Ordem_Producao.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Producao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ordem_Producao_Click(sender As Object, e As EventArgs) Handles btn_Ordem_Producao.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqOrdem_Producao, "frm_Ordem_Producao", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Runs only when lbl_Cod holds a number; otherwise the click does nothing. This handler
        ' has no Try block.
        If IsNumeric(Me.lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        Call Finalizar_Requisicao()
    End Sub

    Private Sub btn_Cancela_Requisicao_Click(sender As Object, e As EventArgs) Handles btn_Cancela_Requisicao.Click
        Call Cancela_Requisicao()
    End Sub

    Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub

    Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status, 1)
    End Sub

    Private Sub ed_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Unlike the other lookups, this one has no Variaveis.txt_DescCampo check and never sets
    ''' Cancel. An unknown status only shows the error icon, and focus can still leave the field.
    ''' </summary>
    Private Sub ed_Status_Validating(sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
        Try
            If IsNumeric(Me.ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Example: ed_Status "3" selects the TBL_STATUS row with CD_STATUS = 3 and
                    ' puts its DS_STATUS in lbl_Status. CD_STATUS is selected but not read.
                    Sql = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & Me.ed_Status.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                    Else
                        Me.lbl_Status.Text = Texto_Campo(Rst, "DS_STATUS")
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Status, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                Me.lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Gerencial_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The handler's name says Conta_Credito, but its Handles clause binds it to the KeyPress of
    ''' txt_Conta_Gerencial.
    ''' </summary>
    Private Sub txt_Conta_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The lookup is scoped to the current company. The same account code under another CD_EMPRESA
    ''' counts as not found and cancels the focus change.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Validating(sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try
            If Me.txt_Conta_Gerencial.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Conta_Gerencial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Example: code 4101 with Codigo_Empresa 2 builds "... WHERE
                    ' CD_CONTA_GERENCIAL = 4101 AND CD_EMPRESA = 2".
                    Sql = "SELECT DS_CONTA_GERENCIAL FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & Me.txt_Conta_Gerencial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Conta_Gerencial.Text = Texto_Campo(Rst, "DS_CONTA_GERENCIAL")
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                Me.lbl_Conta_Gerencial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Gerencial_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Ordem_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Servico.GotFocus
        Call ComFocus(Me, txt_Ordem_Servico, "Código da Ordem de Serviço.", 1)
    End Sub

    Private Sub txt_Ordem_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Servico.LostFocus
        Call SemFocus(Me, txt_Ordem_Servico, 1)
    End Sub

    Private Sub txt_Ordem_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ordem_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Ordem_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Ordem_Servico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Ordem_Servico_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' If the order's status is allowed, fills txt_Cliente from the order and runs client
    ''' validation with this same CancelEventArgs, so a client rejection also keeps focus here.
    ''' There is no txt_DescCampo check, and non-numeric text clears the label without touching
    ''' txt_Cliente.
    ''' </summary>
    Private Sub txt_Ordem_Servico_Validating(sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Ordem_Servico.Validating
        Try
            If IsNumeric(Me.txt_Ordem_Servico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordem de Serviço."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_CLIENTE, DS_CLIENTE, CD_STATUS FROM DBO.SEL_ORDEM_SERVICO WHERE CD_ORDEM = " & Me.txt_Ordem_Servico.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    ' An order that does not exist cancels. A found order then goes through
                    ' Permite_Utilizar_OS with its CD_STATUS converted by CInt.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Servico, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    ElseIf Permite_Utilizar_OS(CInt(.Fields("CD_STATUS").Value)) Then
                        'Mostra o nome do cliente
                        Me.lbl_Ordem_Servico.Text = Texto_Campo(Rst, "DS_CLIENTE")
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
                        ' The client code is written before txt_Cliente_Validating runs, so that
                        ' handler is called with the order's client already in the box.
                        Me.txt_Cliente.Text = .Fields("CD_CLIENTE").Value
                        txt_Cliente_Validating(Me, e)
                    Else
                        ' A found order whose status is rejected gets its text cleared and the
                        ' focus change cancelled. Because the box is now empty, the next
                        ' validation takes the non-numeric branch and lets focus leave.
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Servico, "O Status da Ordem de Serviço não permite sua utilização.", ErrorIconAlignment.MiddleLeft)
                        Me.txt_Ordem_Servico.Text = ""
                        e.Cancel = True
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                Me.lbl_Ordem_Servico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Ordem_Servico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True for any status when X_Gerar_Item_OS is False; when it is True, only statuses 1
    ''' and 3 pass. Example: with the flag True, status 2 gives False and status 3 gives True.
    ''' </summary>
    Private Function Permite_Utilizar_OS(ByVal Cd_Status As Integer) As Boolean
        If Not X_Gerar_Item_OS Then
            Permite_Utilizar_OS = True
        ElseIf Cd_Status = 1 OrElse Cd_Status = 3 Then
            Permite_Utilizar_OS = True
        Else
            Permite_Utilizar_OS = False
        End If
    End Function

    ''' <summary>
    ''' Once Centra_Pesquisa returns, the order field and then the client field are validated again
    ''' with fresh CancelEventArgs. Their Cancel results are discarded, so only labels, error icons
    ''' and txt_Cliente change. When the order is accepted, the client check runs twice: once inside
    ''' the order validation and once here.
    ''' </summary>
    Private Sub btn_Ordem_Servico_Click(sender As Object, e As EventArgs) Handles btn_Ordem_Servico.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqOrdem_Servico, "frm_Ordem_Servico", False, False)
            Me.txt_Ordem_Servico_Validating(Me, New System.ComponentModel.CancelEventArgs)

            Dim ee As New System.ComponentModel.CancelEventArgs
            Me.txt_Cliente_Validating(Me, ee)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Pedido_GotFocus(sender As Object, e As EventArgs) Handles txt_Pedido.GotFocus
        Call ComFocus(Me, txt_Pedido, "Código do Pedido.", 1)
    End Sub

    Private Sub txt_Pedido_LostFocus(sender As Object, e As EventArgs) Handles txt_Pedido.LostFocus
        Call SemFocus(Me, txt_Pedido, 1)
    End Sub

    Private Sub txt_Pedido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Pedido.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Pedido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Pedido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Pedido_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same kind of lookup against SEL_PEDIDOS. Non-numeric text, including empty, shows
    ''' "Número do Documento é Obrigatório." without cancelling, so the warning appears while focus
    ''' still moves on.
    ''' </summary>
    Private Sub txt_Pedido_Validating(sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Pedido.Validating
        Try
            If Me.txt_Pedido.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(Me.txt_Pedido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Pedido."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String = ""

                Rst.ActiveConnection = ConexaoBd.CnBanco
                Rst.CursorLocation = CursorLocationEnum.adUseClient
                ' CD_ORIGEM is the literal 0 in the query itself, so every found pedido sets the
                ' Tag to 0.
                Sql = "SELECT DS_CLIENTE, 0 AS CD_ORIGEM FROM DBO.SEL_PEDIDOS WHERE CD_PEDIDO = " & Me.txt_Pedido.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty

                If Rst.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Pedido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' This is the form's own Tag, not the text box's. It is written only when a
                    ' row is found and keeps its earlier value otherwise.
                    Me.Tag = Rst.Fields("CD_ORIGEM").Value
                    Me.lbl_Pedido.Text = Texto_Campo(Rst, "DS_CLIENTE")
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Pedido, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst.Close()
                Rst = Nothing
            Else
                Me.lbl_Pedido.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Pedido, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pedido_Click(sender As Object, e As EventArgs) Handles btn_Pedido.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqPedidos, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkb_Ordem_Servico_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Ordem_Servico.LinkClicked
        ' frm_Nome is set to "CHAMOU_CADASTRO" rather than the form name before CentraMDIFilho
        ' opens frm_Ordem_Servico under frm_Principal.
        frm_Nome = "CHAMOU_CADASTRO"

        ' Codigo_Pesquisado changes only for numeric text; for example, "120" becomes 120. For
        ' other text it keeps whatever value it held before.
        If IsNumeric(Me.txt_Ordem_Servico.Text) Then Codigo_Pesquisado = CLng(Me.txt_Ordem_Servico.Text)

        Call CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 1)
    End Sub

    Private Sub txt_Funcionario_GotFocus(sender As Object, e As EventArgs) Handles txt_Funcionario.GotFocus
        Call ComFocus(Me, txt_Funcionario, "Código da Funcionário.", 1)
    End Sub

    Private Sub txt_Funcionario_LostFocus(sender As Object, e As EventArgs) Handles txt_Funcionario.LostFocus
        Call SemFocus(Me, txt_Funcionario, 1)
    End Sub

    Private Sub txt_Funcionario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Funcionario.KeyPress
        ' Handles keys the same way as the other code fields, calling the routine through its
        ' qualified name Funcoes.Numeros.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Funcionario_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Funcionario.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the employee search through btn_Funcionario_Click, and
            ' errors go to Procedures.Trata_Erros.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Funcionario_Click(sender, e)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
