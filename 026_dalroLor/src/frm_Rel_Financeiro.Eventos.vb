' Event handlers of the financial report screen: loading defaults and settings, keyboard
' shortcuts, the extra comparison periods, and the company code field with its lookup. The load
' handler fills the period, company and branch, creates the data context and the financial search
' service, and reads the financial and system settings into form fields. Key handling is shared:
' the exit button sends the exit key, so closing goes through the same KeyDown path as pressing
' that key, and the print key runs Relatorio under a wait cursor. The comparison panels form a
' chain in which each "+" shows the next one.
Imports System.ComponentModel
Imports System.Reflection
Imports Ninject

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

#Region "Formulário"

    Private Sub frm_Rel_Financeiro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tabManagerControl As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            ' The tab order is set to move across each row of controls before going down.
            tabManagerControl.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)

            Ds_Nome_Relatorio = Get_Relatorio_Personalizado_Geral(Me)

            ' The period of the main form: start date in characters 1 to 10, end date from 14 on.
            txt_DtInicial.Text = Mid(frm_Principal.st_Periodo.Text, 1, 10)
            ' Characters 11 to 13 are skipped as the separator between the two dates. A length of
            ' 24 is longer than a date, and Mid stops at the end of the text, so the whole rest of
            ' the text becomes the end date.
            txt_DtFinal.Text = Mid(frm_Principal.st_Periodo.Text, 14, 24)

            ' The defaults are the session's company and branch. Their labels are read once here;
            ' later edits of the company code refresh its label in ed_Empresa_Validating.
            ed_Empresa.Text = Codigo_Empresa
            ed_Filial.Text = Codigo_Filial
            ' Convert.ToString turns a lookup that finds nothing (Nothing) into an empty label
            ' instead of failing.
            lbl_Empresa.Text = Convert.ToString(Busca_Valor_Parametros("SELECT DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = ?", CLng(Codigo_Empresa)))
            lbl_Filial.Text = Convert.ToString(Busca_Valor_Parametros("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = ?", CLng(Codigo_Filial), CLng(Codigo_Empresa)))

            ' The context comes from the Ninject kernel and is handed to the search service; both
            ' are kept in fields for the rest of the form.
            _contexto = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()
            _buscaFinanceiroServico = New Mivorio.Empresarial.Repositorio.Financeiro.BuscaFinanceiroServico(_contexto)

            Dim Configuracoes_Financeiras As DataSet = Get_Configuracoes_Financeiras()
            ' The flags are read only when a first settings row exists; otherwise they keep their
            ' current values. Each column goes through its text to CBool, which accepts
            ' "True"/"False" and numeric text.
            If Configuracoes_Financeiras.Tables.Count > 0 AndAlso Configuracoes_Financeiras.Tables(0).Rows.Count > 0 Then
                With Configuracoes_Financeiras.Tables(0).Rows(0)
                    X_Custos_Parcelas = CBool(.Item("X_DESDOBRAR_CUSTOS_PARCELAS").ToString())
                    X_Exibir_Devolucoes_Razao_Duplicatas_CR = CBool(.Item("X_EXIBIR_DEVOLUCOES_RAZAO_DUPLICATAS_CR").ToString())
                    X_Exibir_Cheques = CBool(.Item("X_EXIBIR_CHEQUES_RELATORIOS").ToString())
                    X_Exibir_Adiantamento = CBool(.Item("X_EXIBIR_ADIANTAMENTO_RELATORIOS").ToString())
                End With
            End If

            Dim Configuracoes_Sistema As DataSet = Get_Configuracoes_Padrao_Sistema()
            If Configuracoes_Sistema.Tables.Count > 0 AndAlso Configuracoes_Sistema.Tables(0).Rows.Count > 0 Then
                X_Conta_Corrente_Obrigatorio = CBool(Configuracoes_Sistema.Tables(0).Rows(0).Item("X_CONTA_CORRENTE_OBRIGATORIA_REL_FINANCEIRO_EXTRATO").ToString())
            End If
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' The current accounts offered are limited when the user or the user's group has an
            ' access list.
            If IsNumeric(Cod_Grupo_Usuario) Then
                ' The flag is 1 when at least one access row exists and 0 otherwise. A numeric
                ' group code checks the group's list, and any other value checks the user's own
                ' list; for example, a group with 3 rows gives 1.
                Usa_Controle_Conta_Corrente = If(CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE WHERE CD_GRUPO = ?", CLng(Cod_Grupo_Usuario))) > 0, 1, 0)
            Else
                Usa_Controle_Conta_Corrente = If(CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE WHERE CD_CODUSUARIO = ?", CLng(Codigo_Usuario))) > 0, 1, 0)
            End If

            Call Set_Usuario_Vendedor()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Rel_Financeiro_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Call Formata_Campos()
    End Sub

    Private Sub frm_Rel_Financeiro_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Any key pressed with Shift held is ignored, so Shift combined with the exit or print
            ' key does nothing here.
            If e.Shift Then Exit Sub
            If e.KeyCode = Cd_Sair Then
                Me.Close()
            ElseIf e.KeyCode = Cd_Imprimir Then
                ' Relatorio runs on the UI thread, so the wait cursor shows for its whole run.
                Cursor.Current = Cursors.WaitCursor
                Call Relatorio()
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Rel_Financeiro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' The button does not close the form itself. It sends the configured exit key by its
            ' name in braces, as SendKeys expects, and the form's KeyDown turns that key into
            ' Close.
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Períodos de Comparação"

    ''' <summary>
    ''' The "+" of a period panel shows the next one; the "x" hides its own panel and empties its
    ''' dates, so the report no longer takes it (it reads only visible, filled panels).
    ''' </summary>
    Private Sub btnPnlData_Click(sender As Object, e As EventArgs) Handles btnPnlData1.Click, btnPnlData2.Click, btnPnlData3.Click, btnPnlData4.Click
        ' The chain goes from panel 1 to 5: the button of panel n shows panel n+1, and any sender
        ' other than buttons 1 to 3 shows panel 5. Showing a panel that is already visible changes
        ' nothing.
        Dim Proximo As Panel = If(sender Is btnPnlData1, pnlData2, If(sender Is btnPnlData2, pnlData3, If(sender Is btnPnlData3, pnlData4, pnlData5)))
        Proximo.Visible = True
    End Sub

    Private Sub btnRmvPanel_Click(sender As Object, e As EventArgs) Handles btnRmvPanel2.Click, btnRmvPanel3.Click, btnRmvPanel4.Click, btnRmvPanel5.Click
        ' Select Case True takes the first Case whose test matches the sender. Panel 1 has no
        ' remove button, so the main period cannot be removed.
        Select Case True
            Case sender Is btnRmvPanel2
                pnlData2.Visible = False : txtDInicial2.Text = "" : txtDFinal2.Text = ""
            Case sender Is btnRmvPanel3
                pnlData3.Visible = False : txtDInicial3.Text = "" : txtDFinal3.Text = ""
            Case sender Is btnRmvPanel4
                pnlData4.Visible = False : txtDInicial4.Text = "" : txtDFinal4.Text = ""
            Case Else
                pnlData5.Visible = False : txtDInicial5.Text = "" : txtDFinal5.Text = ""
        End Select
    End Sub

#End Region

#Region "Código da Empresa/Filial"

    Private Sub ed_Empresa_GotFocus(sender As Object, e As EventArgs) Handles ed_Empresa.GotFocus
        Call ComFocus(Me, ed_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub ed_Empresa_LostFocus(sender As Object, e As EventArgs) Handles ed_Empresa.LostFocus
        Call SemFocus(Me, ed_Empresa, 1)
    End Sub

    Private Sub ed_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ed_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Empresa.KeyDown
        ' The search key opens the same company search as the button.
        If e.KeyCode = Cd_Campo_Pesq Then Call btn_Empresa_Click(sender, e)
    End Sub

    Private Sub ed_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles ed_Empresa.Validating
        Try
            ' While the field shows the txt_DescCampo text, validation is skipped and the label is
            ' left as it is.
            If ed_Empresa.Text = txt_DescCampo Then Exit Sub
            ' A numeric code is looked up. When no company is found, the event is cancelled, so
            ' focus stays in the field with an error mark; a found name fills the label and clears
            ' the mark. Non-numeric text, blank included, clears both the label and the mark
            ' without cancelling.
            If IsNumeric(ed_Empresa.Text) Then
                Dim Nome As Object = Busca_Valor_Parametros("SELECT DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = ?", CLng(ed_Empresa.Text))
                If Nome Is Nothing Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = CStr(Nome)
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            ' frm_Nome is set to the first 18 characters of this form's name, which is
            ' "frm_Rel_Financeiro" in full, before the company search opens.
            frm_Nome = Mid(Me.Name, 1, 18)
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

#End Region

End Class
