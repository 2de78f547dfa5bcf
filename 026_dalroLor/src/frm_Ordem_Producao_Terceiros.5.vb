' Drives a data-entry form for a production order placed with an outside party: toolbar buttons,
' form lifecycle, field validation and the buttons that open detail forms. Toolbar buttons do no
' work themselves; each sends the keystroke mapped to its action code, so the action runs through
' the form's keyboard handling. Load prepares permissions, tab order and the two ADO recordsets,
' starts a blank record with Novo(0) and reads the markup rule, and Shown may then reload a record
' requested by a caller. Field handlers check typed codes against the database and report problems
' through the main form's ErrorProvider. A numeric lbl_Cod marks a saved record, and a disabled
' btn_Editar marks one being edited; several handlers test both before saving or opening detail
' forms.
Imports System.ComponentModel
Imports ADODB

Imports Mivorio.Empresarial.Bibliotecas
Imports nMivorio.TabOrder

Partial Public Class frm_Ordem_Producao_Terceiros
    Inherits System.Windows.Forms.Form

#Region "BARRA DE FERRAMENTAS PADRÃO"

    ''' <summary>
    ''' Before the key is sent, frm_Chamou is set to this form's name, so the search started by that
    ''' key sees this form as its caller; the other toolbar buttons skip this step.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name

            ' Busca_Descricao_Tecla turns the action code into a key name, and the braces put it
            ' in SendKeys syntax; if the lookup returned F2, the string sent would be {F2}.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
#Region "EVENTOS DO FORMULÁRIO"

    ''' <summary>
    ''' Shown fires after Load, so Novo(0) has already cleared the form. When frm_Nome is
    ''' "CHAMOU_CADASTRO" and Codigo_Pesquisado is above zero, Localizar loads that record; a code
    ''' of zero or less leaves the blank record.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Any other frm_Nome value takes no action here.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Ordem_Producao_Terceiros_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The tab order is rebuilt from the controls' positions with the AcrossFirst scheme before
        ' anything else runs.
        Dim Tab_Fec As New TabOrderManager(Me)
        Dim TabOrder As TabOrderManager.TabScheme

        Try
            TabOrder = TabOrderManager.TabScheme.AcrossFirst
            Tab_Fec.SetTabOrder(TabOrder)

            ' Permissions must be loaded into TbPermissoes first, because FormClosing and the
            ' detail buttons read its X_Alterar field.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' Both order recordsets share the global connection and use a client-side cursor,
            ' which ADO needs to report an accurate RecordCount; this setup must come before any
            ' later call opens them.
            TbOrdem_Producao.ActiveConnection = CnBanco
            TbOrdem_Producao.CursorLocation = CursorLocationEnum.adUseClient
            TbOrdem_Producao_Total.ActiveConnection = CnBanco
            TbOrdem_Producao_Total.CursorLocation = CursorLocationEnum.adUseClient

            ' Clearing the changed-values flag means the blank record starts with no pending
            ' changes.
            X_Alterou_Valores = False

            Call Novo(0)

            ' DoEvents lets the status text paint before the blocking database read below.
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Markup."
            Application.DoEvents()

            ' Ds_Regra receives DS_REGRA_MARKUP from the configuration row for the current company
            ' and branch; for company 1 and branch 2 the filter reads (CD_EMPRESA = 1) AND
            ' (CD_FILIAL = 2).
            Ds_Regra = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_REGRA_MARKUP", "TBL_CONFIGURACOES_ORDEM_PRODUCAO",
                                  "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")", "", "")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Ordem_Producao_Terceiros_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users allowed to alter records get the save prompt or the error check; everyone
            ' else closes without either.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled btn_Editar means the record is in edit mode. Cancel keeps the form
                ' open, Yes saves with Gravar(0), and No discards the edits by clearing the error
                ' icons.
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            My.Forms.frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent itself is closing, the form is disposed at once
                            ' instead of waiting for the normal close.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

                ' This runs after Yes or No and also when the form is not in edit mode, so the
                ' value returned by Verifica_ErrorProvider decides whether the close goes ahead.
                e.Cancel = Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
#Region "EVENTOS DOS BOTÕES"

    ''' <summary>
    ''' Opening the consumption detail needs a saved record. With no numeric code, Gravar(0) is
    ''' tried, and the method stops if lbl_Cod is still not numeric afterwards. With a code already
    ''' set and the form in edit mode, saving is offered but optional.
    ''' </summary>
    Private Sub btn_Detalhamento_Consumo_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Consumo.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) = True Then
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) = True Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' Consumption needs at least one produced-product row for this entry; for entry 15 the
            ' count filter is CD_ENTRADA = 15, and a count of zero stops here with a warning.
            If Busca_Count("TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO", "CD_ENTRADA = " & lbl_Cod.Text) <= 0 Then
                MsgBox("Nenhum Produto foi Lançado para Produção! Impossível Lançar Consumo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Mode 3 is passed to Centra_Detalhamento. When it returns, the record is reloaded so
            ' the totals include the consumption entered there.
            Call Centra_Detalhamento(My.Forms.frm_Ordem_Producao_Terceiros_Consumo, 3)

            ' The IsNumeric checks above guarantee that lbl_Cod holds digits before the text is
            ' converted to Codigo_Pesquisado.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
            Call Carrega_Totais_NF()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each field's GotFocus and LostFocus pair passes the control and its hint text to ComFocus
    ''' and SemFocus; the same pattern repeats for every field below.
    ''' </summary>
    Private Sub txt_DtEntrada_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEntrada.GotFocus
        Call ComFocus(Me, txt_DtEntrada, "Data de Entrada.", 0)
    End Sub
    Private Sub txt_DtEntrada_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEntrada.LostFocus
        Call SemFocus(Me, txt_DtEntrada, 1)
    End Sub
    Private Sub txt_DtEntrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEntrada.KeyPress
        ' Numeros receives the typed character code and returns the code that is actually entered,
        ' so this field accepts only what Numeros lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtEntrada_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEntrada.Validating
        Try
            ' An empty date shows the error icon but does not cancel, so focus can still leave the
            ' field; the save routine is left to reject it.
            If txt_DtEntrada.Text = "" Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_DtEntrada, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text made only of spaces passes the empty test above but is skipped here, so it gets
            ' neither the error nor formatting. Format_Data may rewrite the text, and a False
            ' result keeps focus in the field.
            If Trim(txt_DtEntrada.Text) <> "" Then
                If Format_Data(txt_DtEntrada, txt_DtEntrada.Text) = False Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            ' Enter in the observations field ends the entry: the key is swallowed, the record is
            ' saved the same way as in the detail buttons, and the produced-product detail is then
            ' offered.
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True

                If Not IsNumeric(lbl_Cod.Text) = True Then
                    Call Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) = True Then Exit Sub
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            ' Unlike the detail buttons, this prompt defaults to No.
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If

                ' A disabled btn_Salvar is taken to mean nothing is left to save, so only then is
                ' the produced-product detail offered.
                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar o Produto Produzido?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                        ' The KeyEventArgs is passed as the click's EventArgs; the click handler
                        ' does not read it.
                        Call btn_Detalhamento_Producao_Click(Me, e)
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_Cliente_GotFocus(sender As Object, e As EventArgs) Handles txt_Cliente.GotFocus
        Call ComFocus(Me, txt_Cliente, "Código do Fornecedor.", 1)
    End Sub
    Private Sub txt_Cliente_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub
    Private Sub txt_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cliente.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Cliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            ' The configured search key opens the client search, just as the button next to the
            ' field does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cliente_Click(sender, e)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' There are four paths: empty text flags an error without cancelling; text equal to
    ''' txt_DescCampo skips the lookup; numeric text is looked up; any other text opens the entity
    ''' search.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cliente.Validating
        Try
            If txt_Cliente.Text = "" Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Cliente.Text = ""

                Exit Sub
            Else
                If txt_Cliente.Text = txt_DescCampo Then
                    Exit Sub
                End If

                If IsNumeric(txt_Cliente.Text) Then
                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                    Application.DoEvents()

                    Dim TbCliente As New ADODB.Recordset
                    Dim Sql As String

                    With TbCliente
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' Only active clients match, so code 42 builds WHERE CD_ENTIDADE = 42 AND
                        ' X_ATIVO = 1, and an inactive client counts as not found.
                        Sql = String.Format("SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE = {0} AND X_ATIVO = 1", txt_Cliente.Text)
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCliente, Sql)
                        Sql = ""

                        ' A missing client cancels validation and keeps focus in the field. A
                        ' client that is found fills the label, and the empty message clears the
                        ' error icon.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)

                            e.Cancel = True
                        Else
                            lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                            Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        ' The recordset is closed before the reference is released, so each lookup
                        ' opens and ends its own recordset.
                        .Close()
                    End With

                    TbCliente = Nothing : TbCliente = Nothing
                Else
                    If txt_Cliente.Text <> "" Then
                        frm_Nome = Me.Name
                        ' Non-numeric text is handled as a search request. The field is read again
                        ' once the search form closes, so a numeric code present then is kept;
                        ' otherwise the field and label are cleared and flagged.
                        Call Centra_Pesquisa(My.Forms.frm_PesqEntidades, "frm_Clientes", False, False)

                        If IsNumeric(txt_Cliente.Text) = False Then
                            txt_Cliente.Text = ""
                            lbl_Cliente.Text = ""
                            Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        lbl_Cliente.Text = ""
                        Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nr_Documento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nr_Documento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Nr_Documento_GotFocus(sender As Object, e As EventArgs) Handles txt_Nr_Documento.GotFocus
        Call ComFocus(Me, txt_Nr_Documento, "Número Documento.", 1)
    End Sub
    Private Sub txt_Nr_Documento_LostFocus(sender As Object, e As EventArgs) Handles txt_Nr_Documento.LostFocus
        Call SemFocus(Me, txt_Nr_Documento, 1)
    End Sub

    Private Sub btn_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Cliente.Click
        Try
            ' frm_Nome is set to this form's name before the shared entity search opens, the same
            ' as in the non-numeric path of txt_Cliente_Validating.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(My.Forms.frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This uses the same save guard as the consumption button but needs no produced-product rows
    ''' and does not reload the record afterwards.
    ''' </summary>
    Private Sub btn_Detalhamento_Producao_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Producao.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) = True Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) = True Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            Call Centra_Detalhamento(My.Forms.frm_Ordem_Producao_Terceiros_Produto_Produzido, 3)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub
    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Follows the client validation, except that the branch must belong to the current company and
    ''' non-numeric text only flags an error without opening a search.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = "" Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                Exit Sub
            Else
                If ed_Filial.Text = txt_DescCampo Then
                    Exit Sub
                End If

                If IsNumeric(ed_Filial.Text) Then
                    My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    Application.DoEvents()

                    Dim TbRegistro As New ADODB.Recordset
                    Dim Sql As String

                    With TbRegistro
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' For branch 3 in company 1 the filter reads CD_FILIAL = 3 AND CD_EMPRESA
                        ' = 1, so a branch code from another company counts as not found and
                        ' cancels validation.
                        Sql = "SELECT DS_FILIAL " &
                      "FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbRegistro, Sql)
                        Sql = ""

                        ' A client-side cursor makes RecordCount exact, so zero here means no row
                        ' matched.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)

                            e.Cancel = True
                        Else
                            lbl_Filial.Text = .Fields("DS_FILIAL").Value
                            Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                    End With

                    TbRegistro = Nothing : TbRegistro = Nothing
                Else
                    lbl_Filial.Text = ""
                    Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The branch search is opened with frm_Nome set to this form's name, following the same
    ''' pattern as the client button.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(My.Forms.frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The status field gets only the focus hint and the digit filter; no Validating handler is
    ''' attached here, so its code is not looked up when focus leaves.
    ''' </summary>
    Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
        Call ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub
    Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
        Call SemFocus(Me, ed_Status, 1)
    End Sub
    Private Sub ed_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

End Class
