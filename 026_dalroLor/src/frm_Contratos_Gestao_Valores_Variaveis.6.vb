' Event handlers for a contract variable-values entry form: date, site, vendor, materials-value
' and auxiliary-code fields, plus print, copy and link buttons. Validating handlers look up typed
' codes in the database with ADODB and fill the matching description label. Failures are marked on
' the shared frm_Principal.ErrorProvider, and Validating is cancelled so focus stays put. Shared
' variables such as frm_Nome, frm_Chamou, Codigo_Pesquisado and txt_DescCampo are set before
' search or registration forms open, and compared afterwards. The F5 materials lookup needs the
' entity and both dates to pass validation first, and reads the contract code from
' frm_Contratos_Gestao.
Imports System.ComponentModel

Imports ADODB

Imports dalroLor.ConexaoBd
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis

Partial Public Class frm_Contratos_Gestao_Valores_Variaveis
    Inherits System.Windows.Forms.Form

    Private Sub txt_DtInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        ' An empty field only clears the error icon, because the message passed is empty. Text of
        ' only spaces matches neither branch, so nothing happens. Any other text goes to
        ' Format_Data, and if it returns False the Validating event is cancelled so focus stays in
        ' the field.
        Try
            If txt_DtInicial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ElseIf Trim(txt_DtInicial.Text) <> "" Then
                If Not Format_Data(txt_DtInicial, txt_DtInicial.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        ' The typed character is sent to Numeros as its integer code, and whatever code comes back
        ' replaces the key the TextBox receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            If txt_DtFinal.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ElseIf Trim(txt_DtFinal.Text) <> "" Then
                If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Normal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Normal.Click
        Try
            ' Sends the key named by Busca_Descricao_Tecla(Cd_Imprimir), wrapped in braces as
            ' SendKeys needs for named keys, so the print runs through the same key handling as
            ' pressing that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Todos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Todos.Click
        ' Both report buttons share Relatorio and differ only in the argument, 1 here and 2 for
        ' the selected-items button.
        Relatorio(1)
    End Sub

    Private Sub btn_Imprimir_Selecionados_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Selecionados.Click
        Relatorio(2)
    End Sub

    Private Sub txt_Obra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obra.GotFocus
        ComFocus(Me, txt_Obra, "Código da Obra.", 0)
    End Sub

    Private Sub txt_Obra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obra.LostFocus
        SemFocus(Me, txt_Obra, 1)
    End Sub

    Private Sub txt_Obra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Obra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the site search exactly as the search
            ' button does.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Obra_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Obra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
        Try
            ' When the text equals txt_DescCampo the lookup is skipped, so an unchanged field is
            ' not queried again.
            If txt_Obra.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Obra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Dim Rst_Campo As New ADODB.Recordset
                Rst_Campo.ActiveConnection = CnBanco
                ' 3 is adUseClient, a client-side cursor, so RecordCount below holds the real row
                ' count rather than -1.
                Rst_Campo.CursorLocation = 3

                Dim Cmd_Campo As String
                Cmd_Campo = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE " & _
                            "CD_OBRA = " & txt_Obra.Text
                ' Open is retried while Get_DeadLock returns True for the error, and the loop ends
                ' on a successful open or when Get_DeadLock returns False.
                Do
                    Try
                        Rst_Campo.Open(Cmd_Campo, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Exit Do
                    Catch exAbrir As Exception
                        If Not Get_DeadLock(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, exAbrir.Message & vbNewLine & "Comando: " & Cmd_Campo) Then
                            Exit Do
                        End If
                    End Try
                Loop
                Cmd_Campo = String.Empty

                ' No row for the code puts the error on the field and cancels Validating. A match
                ' shows DS_OBRA in lbl_Obra and clears the error.
                If Rst_Campo.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Obra.Text = Rst_Campo.Fields("DS_OBRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Campo.Close()
                Rst_Campo = Nothing
            Else
                ' Non-numeric text, including empty, is not looked up; the label and any error are
                ' cleared instead.
                lbl_Obra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Obra_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Obra.Click
        Try
            ' frm_Nome is set to this form's name plus "_Obras" before the search form is opened.
            frm_Nome = Me.Name & "_Obras"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlMateriais_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMateriais.GotFocus
        ComFocus(Me, txt_VlMateriais, "F5 - Buscar Notas Emitidas.", 0)
    End Sub

    Private Sub txt_VlMateriais_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMateriais.LostFocus
        SemFocus(Me, txt_VlMateriais, 1)
    End Sub

    Private Sub txt_VlMateriais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMateriais.KeyPress
        ' NumerosD also gets the current text of the active control, which is this TextBox while
        ' it has focus, so the filter can judge the key against what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlMateriais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VlMateriais.KeyDown
        Try
            ' The F5 lookup works only when frm_Chamou_Local is "frm_Contratos_Gestao", because
            ' the query takes the contract code from that form's lbl_Cod.
            If frm_Chamou_Local <> "frm_Contratos_Gestao" Then
                Exit Sub
            End If
            If e.KeyCode = Keys.F5 Then

                ' These checks only set errors. Verifica_ErrorProvider then looks at every flagged
                ' control on the form, so errors left by earlier Validating events also stop the
                ' lookup.
                If Not IsNumeric(txt_Entidade.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                If Not IsDate(txt_DtFinal.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Data Final deve ser Informada.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                If Not IsDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Inicial deve ser Informada.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If

                ' The total is reset to 0 before querying, so a failed or empty lookup leaves 0
                ' instead of the old value.
                txt_VlMateriais.Text = 0
                st_Status.Text = "Aguarde... Pesquisando Totais NF Emitidas."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Cmd As String = ""
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' ISNULL(SUM(...), 0) makes the query return one row even when no notes match,
                    ' giving 0 in that case. Both dates are formatted as two-digit year, month and
                    ' day strings, and the range includes both ends through BETWEEN.
                    Cmd = "SELECT ISNULL(SUM(VL_TOTAL), 0) AS VL_TOTAL " & _
                          "FROM DBO.SEL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS_PESQUISA " & _
                          "WHERE CD_CONTRATO = " & frm_Contratos_Gestao.lbl_Cod.Text & " AND " & _
                          "DT_EMISSAO BETWEEN " & _
                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyMMdd") & "', 102) AND " & _
                          "(CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyMMdd") & "', 102))"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Cmd)
                    Cmd = String.Empty

                    If .RecordCount > 0 Then
                        txt_VlMateriais.Text = .Fields("VL_TOTAL").Value
                    Else
                        MsgBox("NENHUM VALOR LOCALIZADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    End If
                    .Close()
                End With
                Rst = Nothing
                ' Formata_Campos runs after the value is written so the new total gets the form's
                ' display formatting.
                Formata_Campos()
            End If
            ' Reached for every key once the frm_Chamou_Local check passes, not only F5, so the
            ' status is reset to "Pronto." on each key press.
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlMateriais_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlMateriais.Validating
        Try
            If txt_VlMateriais.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' The text is compared with 0 through VB's implicit conversion, so only a positive
            ' amount clears the error. Text that cannot convert throws, and the catch block
            ' handles it.
            If txt_VlMateriais.Text > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlMateriais, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrContrato_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrContrato.GotFocus
        ComFocus(Me, txt_NrContrato, "Número do Contrato.", 0)
    End Sub

    Private Sub txt_NrContrato_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrContrato.LostFocus
        SemFocus(Me, txt_NrContrato, 1)
    End Sub

    Private Sub txt_NrContrato_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrContrato.KeyPress
        ' Letras gets the character and False, and its result replaces the typed character.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Vendedor_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            ' With no numeric value in lbl_Cod, txt_DescCampo is cleared, so any non-empty vendor
            ' text no longer matches it and the lookup below always runs.
            If Not IsNumeric(lbl_Cod.Text) Then
                txt_DescCampo = ""
            End If

            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim Rst_Campo As New ADODB.Recordset
                Rst_Campo.ActiveConnection = CnBanco
                Rst_Campo.CursorLocation = 3

                Dim Cmd_Campo As String = ""
                ' The vendor must have X_VENDEDOR = 1 and a DS_FILIAIS_ACESSO that is null or
                ' holds Codigo_Filial as one item of a semicolon list. For a code of 3, "3",
                ' "1;3;5", "3;7" and "2;3" all match, while "13;4" does not.
                ' Get_Filtro_Entidade_Filial appends further conditions.
                Cmd_Campo = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE " & _
                            "CD_ENTIDADE = " & txt_Vendedor.Text & " AND " & _
                            "X_VENDEDOR = 1 AND " & _
                            "(DS_FILIAIS_ACESSO IS NULL OR " & _
                            "DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR " & _
                            "DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR " & _
                            "DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" & Get_Filtro_Entidade_Filial(Me)
                Do
                    Try
                        Rst_Campo.Open(Cmd_Campo, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Exit Do
                    Catch exAbrir As Exception
                        If Not Get_DeadLock(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, exAbrir.Message & vbNewLine & "Comando: " & Cmd_Campo) Then
                            Exit Do
                        End If
                    End Try
                Loop
                Cmd_Campo = String.Empty

                ' Same outcome as the site lookup: no row cancels Validating with an error, and a
                ' match shows DS_ENTIDADE in lbl_Vendedor.
                If Rst_Campo.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Vendedor.Text = Rst_Campo.Fields("DS_ENTIDADE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Campo.Close()
                Rst_Campo = Nothing
            Else
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            frm_Nome = Me.Name & "_Vendedor"
            ' The shared entity search form is retitled for vendors before it is opened, and
            ' frm_Nome gets the "_Vendedor" suffix.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_Auxiliar_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo_Auxiliar.GotFocus
        ComFocus(Me, txt_Codigo_Auxiliar, "Código Auxiliar.", 0)
    End Sub

    Private Sub txt_Codigo_Auxiliar_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo_Auxiliar.LostFocus
        SemFocus(Me, txt_Codigo_Auxiliar, 1)
    End Sub

    Private Sub txt_Codigo_Auxiliar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo_Auxiliar.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Codigo_Auxiliar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Codigo_Auxiliar.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' DefaultButton2 makes No the default, so pressing Enter again on the dialog does not
            ' save. Gravar(0) runs only on an explicit Yes.
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
        End If
    End Sub

    Private Sub lkb_Servico_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Servico.LinkClicked
        ' frm_Nome and frm_Chamou tell the opened form where it was called from. Codigo_Pesquisado
        ' is only replaced when the field holds a number, and otherwise keeps its previous value.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Servico.Text) Then
            Codigo_Pesquisado = txt_Servico.Text
        End If
        ' The field's current error text is saved before the modal form opens, so it can be put
        ' back if the service code is unchanged when that form closes.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Servico))
        CentraMDIFilho_Modal(frm_Servicos)
        If txt_Servico.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, txt_Provider, Windows.Forms.ErrorIconAlignment.MiddleLeft)
        Else
            If IsNumeric(txt_Servico.Text) Then
                ' A fresh CancelEventArgs is used and its Cancel result is ignored; the call only
                ' refreshes the description and error state for the code left by the registration
                ' form.
                Dim Que_Cancel As New System.ComponentModel.CancelEventArgs()
                txt_Servico_Validating(Me, Que_Cancel)
                txt_Servico.Focus()
            End If
        End If
    End Sub

    Private Sub lkb_Obra_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Obra.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Obra.Text) Then
            Codigo_Pesquisado = txt_Obra.Text
        End If
        ' Unlike the service link, this form opens through CentraMDIFilho, so control returns at
        ' once and the site field is not revalidated here.
        CentraMDIFilho(frm_Principal, frm_Obras, 0)
    End Sub

    Private Sub lkb_Vendedor_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Vendedor.Text) Then
            Codigo_Pesquisado = txt_Vendedor.Text
        End If
        CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

    Private Sub lkb_Entidade_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Entidade.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Entidade.Text) Then
            Codigo_Pesquisado = txt_Entidade.Text
        End If
        ' For entities, the screen to open is chosen by Get_Tela_Padrao(0) rather than named here.
        Get_Tela_Padrao(0)
    End Sub

    Private Sub btn_Copiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Copiar.Click
        Copiar_Registro()
    End Sub

    Private Function RealizarProcessoConversaoMoeda()
        ' Does nothing while estaPesquisando is set. The function always returns Nothing and is
        ' used only for its effects on the controls.
        If Me.estaPesquisando Then
            Return Nothing
        End If

        ' The contract's default currency code is read once as a string and used for the lock
        ' check, the numeric test and the conversion.
        Dim codigoMoedaPrincipal As String = Funcoes.BuscarMoedaPadrao(Me.codigoContrato).ToString()

        ' And, not AndAlso, is used, so ControlarBloqueioValorConvertidoContrato runs even when
        ' codigoContrato is empty. Conversion needs all three: that call returning True, a
        ' contract code, and a currency code above 1 as read by ToInteger.
        If Funcoes.ControlarBloqueioValorConvertidoContrato(codigoMoedaPrincipal, Me.codigoContrato) And Me.codigoContrato <> "" And Funcoes.ToInteger(codigoMoedaPrincipal, 0) > 1 Then
            Me.txtValorConvertido.Enabled = True
            Me.Label9.Enabled = True

            Me.Label11.Text = Funcoes.BuscarDescricaoMoeda(Funcoes.BuscarMoedaPadrao(Me.codigoContrato))

            ' The conversion reads txt_VlUnitario before it is reformatted at the end, so it works
            ' from the value as typed.
            Me.txtValorConvertido.Text = CType(Funcoes.CalcularConversaoMoeda(codigoMoedaPrincipal, CDec(Me.txt_VlUnitario.Text), True), Double)
        Else
            Me.txtValorConvertido.Enabled = False
            Me.Label9.Enabled = False

            Me.Label11.Text = ""
            ' Without conversion the converted field is disabled and shows zero formatted to
            ' numeroCasasDecimais places.
            Me.txtValorConvertido.Text = Funcoes.ConverterValorCasasDecimais(Me.numeroCasasDecimais, 0)
        End If


        ' This runs on both branches, so the unit value always ends up with numeroCasasDecimais
        ' decimal places.
        Me.txt_VlUnitario.Text = Funcoes.ConverterValorCasasDecimais(Me.numeroCasasDecimais, Me.txt_VlUnitario.Text)

        Return Nothing
    End Function

End Class
