' Handles part of the quote form: the cancel button, printing with model 4, and the vehicle,
' indicating-seller, due-date and return-date fields. Cancelling runs its checks, permission
' lookup and user prompts first. Only then does it open a transaction, set CD_STATUS to 4, append
' the reason to DS_OBS, call GravarMD5, commit and reload. Each code field follows one pattern:
' focus events call ComFocus/SemFocus, and KeyPress passes keys through Numeros. KeyDown on
' Cd_Campo_Pesq opens the same search as its button, and Validating looks the code up to fill the
' label or keep focus.
Imports ADODB
Imports System.ComponentModel
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

#Region "Botões"

    ''' <summary>
    ''' Every check that can refuse the cancellation runs before the transaction starts, so a
    ''' refusal never leaves an open transaction behind.
    ''' </summary>
    Private Sub btn_CancelaNF_Click(sender As System.Object, e As System.EventArgs) Handles btn_CancelaNF.Click
        Try
            ' The same lbl_Cod text is later placed unquoted in the WHERE clauses and passed to
            ' CLng, so a non-numeric value ends the routine silently here.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' Testa se o Registro Já Possue Cancelamento.
            If CDbl(ed_Status.Text) = 4 Then
                MsgBox("O STATUS DO LANÇAMENTO NÃO PERMITE O CANCELAMENTO.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Verificando Pemissão de Cancelar Orçamento."
            ' DoEvents lets the status bar repaint before the blocking permission query.
            Application.DoEvents()
            ' Verifica Permissão do Usuário:
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PERMITIR_CANCELAR_ORCAMENTO", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão de Cancelar Orçamentos!" & vbNewLine & "Verifique as Configurações do Usuário." & vbNewLine & _
                       "[Menu / Gerenciador Empresa / Cadastro de Usuários].", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If
            ' Pergunta Padronizada de Sim ou Não para Atualização do Registro.
            If MsgBox("Confirma Cancelar Orçamento Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Dim X_Text As String = ""
            ' InputBox returns an empty string when the user presses Cancel, so both Cancel and a
            ' blank reason are refused by the check below.
            X_Text = InputBox("Digite o Motivo do Cancelamento: ", "Motivo")
            If Trim(X_Text) = "" Then
                MsgBox("O Motivo deve ser Informado! Operação não Realizada.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If
            ' Existing observations are read back so the reason is appended, not overwritten; for
            ' example, "Cliente desistiu" with reason "Preço" becomes "Cliente desistiu Motivo
            ' Cancelamento: Preço".
            Dim X_OBS As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS", "TBL_ORCAMENTOS", _
                                                 "CD_ORCAMENTO = " & Me.lbl_Cod.Text, "", "")
            If Trim(X_OBS) <> "" Then
                X_OBS &= " "
            End If
            X_OBS = Trim(X_OBS) & " Motivo Cancelamento: " & X_Text
            ' Inicia Transação
            If Transacao_Iniciar(Me) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Cancelando Orçamento."
            Application.DoEvents()
            ' Atualiza Status
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS SET CD_STATUS = 4, DS_OBS = '" & Replace(X_OBS, "'", "''") & "' WHERE CD_ORCAMENTO = " & Me.lbl_Cod.Text)
            ' Runs inside the same transaction, with the same CD_ORCAMENTO condition as the
            ' UPDATE, so both succeed or roll back together.
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Me.lbl_Cod.Text), "TBL_ORCAMENTOS", "")
            ' Transação Finalizar
            If Transacao_Finalizar(Me) = False Then Exit Sub
            ' Reached only after a successful commit; the current code is stored in
            ' Codigo_Pesquisado before Localizar is called.
            Codigo_Pesquisado = CLng(Me.lbl_Cod.Text)
            Localizar()
        Catch ex As Exception
            ' The rollback has its own empty Catch, so a failure while rolling back is swallowed
            ' and the original message is still reported.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirOrcamento_Modelo4_Click(sender As System.Object, e As System.EventArgs) Handles btn_ImprimirOrcamento_Modelo4.Click
        ' Passes model number 4 to the shared Relatorio routine.
        Relatorio(4)
    End Sub

#End Region

#Region "Veículo"

    Private Sub txt_Veiculo_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Veiculo.GotFocus
        ComFocus(Me, txt_Veiculo, "Código do Veículo.", 0)
    End Sub

    Private Sub txt_Veiculo_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Veiculo.LostFocus
        SemFocus(Me, txt_Veiculo, 1)
    End Sub

    Private Sub txt_Veiculo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Veiculo.KeyPress
        ' Each typed character code goes through Numeros, and the code it returns replaces the
        ' key; the date fields use the same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Veiculo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Veiculo.KeyDown
        Try
            ' No Evento KeyPreview no Form Principal, Chama a Rotina para Identificar qual o botão.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Veiculo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Veiculo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Veiculo.Validating
        Try
            ' When the text equals txt_DescCampo, validation is skipped, leaving the label and
            ' error icon unchanged.
            If txt_Veiculo.Text = txt_DescCampo Then Exit Sub
            ' Only numeric text is queried, because it is concatenated directly into the WHERE
            ' clause; empty or other text clears the label and error icon instead.
            If IsNumeric(txt_Veiculo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
                Application.DoEvents()
                Dim Rst As New Recordset
                Dim Qry As String = ""
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO's RecordCount return the real row count,
                    ' which the zero test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Qry = "SELECT DS_VEICULO, NR_QUILOMETRAGEM, NR_SERIE, NR_PLACA, NR_RENAVAM, NR_ANO_FABRICACAO, NR_ANO_MODELO " & _
                          "FROM DBO.TBL_ENTIDADES_VEICULOS " & _
                          "WHERE CD_VEICULO = " & txt_Veiculo.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Qry)
                    Qry = String.Empty
                    ' An unknown code shows the error icon and sets e.Cancel, which keeps focus in
                    ' the field until it is corrected.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only DS_VEICULO is used here, although the query also returns mileage,
                        ' serial, plate, RENAVAM and year columns.
                        lbl_Veiculo.Text = .Fields("DS_VEICULO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed in both branches before its reference is released.
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Veiculo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Veiculo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Veiculo.Click
        Try
            ' The vehicle search records the bare form name in frm_Nome, without a suffix.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Vendedor_Indicador_Venda"

    Private Sub txt_Vendedor_Indicador_Venda_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.GotFocus
        ComFocus(Me, txt_Vendedor_Indicador_Venda, "Código do Vendedor que Indicou a Venda.", 0)
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Vendedor_Indicador_Venda.LostFocus
        SemFocus(Me, txt_Vendedor_Indicador_Venda, 1)
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor_Indicador_Venda.KeyDown
        Try
            ' No Evento KeyPreview no Form Principal, Chama a Rotina para Identificar qual o botão.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Indicador_Venda_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_Indicador_Venda_Indicador_Venda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor_Indicador_Venda.Validating
        Try
            ' Same flow as the vehicle lookup, but a non-numeric value only clears the label.
            If txt_Vendedor_Indicador_Venda.Text = txt_DescCampo Then Exit Sub
            ' Serva para Controlar quando a Pessoa Digita o Código.
            If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()
                Dim Qry As String
                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Looks up the code in TBL_ENTIDADES by CD_ENTIDADE alone, with no filter on
                    ' the kind of entity.
                    Qry = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Qry)
                    Qry = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor_Indicador_Venda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                lbl_Vendedor_Indicador_Venda.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Indicador_Venda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Indicador_Venda.Click
        Try
            ' The "_Vendedor_Indicador_Venda" suffix gives this lookup a different frm_Nome from
            ' the vehicle search. The shared search form's caption is set before it opens.
            frm_Nome = Me.Name & "_Vendedor_Indicador_Venda"
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                           "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_DtVencimento"

    Private Sub txt_DtVencimento_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtVencimento.GotFocus
        ComFocus(Me, txt_DtVencimento, "Data de Vencimento.", 0)
    End Sub

    Private Sub txt_DtVencimento_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtVencimento.LostFocus
        SemFocus(Me, txt_DtVencimento, 1)
    End Sub

    Private Sub txt_DtVencimento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtVencimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Only a Format_Data failure sets e.Cancel. The other due-date problems just show an icon and
    ''' still let focus leave the field.
    ''' </summary>
    Private Sub txt_DtVencimento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtVencimento.Validating
        Try
            ' Função para Validar Formato de Data Digitada.
            If Trim(txt_DtVencimento.Text) <> "" Then
                If Format_Data(txt_DtVencimento, txt_DtVencimento.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
                If IsDate(txt_DtEmissao.Text) And IsDate(txt_DtVencimento.Text) Then
                    ' A Data de Vencimento não pode ser Menor que a Data de Emissão.
                    If CDate(txt_DtEmissao.Text) > CDate(txt_DtVencimento.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento não pode ser Menor que a Data de Emissão.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' Verifica se a Data de Vencimento deve ser de Preenchimento Obrigativo.
                If X_Validar_Vencimento Then
                    If Not IsDate(txt_DtVencimento.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "A Data de Vencimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' When the due date is optional, a blank field clears any earlier error icon.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtVencimento, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                      "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_DtRetorno"

    Private Sub txt_DtRetorno_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtRetorno.GotFocus
        ComFocus(Me, txt_DtRetorno, "Data de Retorno.", 0)
    End Sub

    Private Sub txt_DtRetorno_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtRetorno.LostFocus
        SemFocus(Me, txt_DtRetorno, 1)
    End Sub

    Private Sub txt_DtRetorno_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtRetorno.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The return date is only checked for format; it is not compared with the issue or due date,
    ''' and a blank field clears its error icon.
    ''' </summary>
    Private Sub txt_DtRetorno_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtRetorno.Validating
        Try
            ' Função para Validar Formato de Data Digitada.
            If Trim(txt_DtRetorno.Text) <> "" Then
                If Format_Data(txt_DtRetorno, txt_DtRetorno.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtRetorno, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                     "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
