' Runs the received-cheque form: toolbar clicks, the form's opening and closing, and the header
' fields for entity, branch, document, launch date and cheque value. Each toolbar button becomes
' the keystroke that Busca_Descricao_Tecla maps to its action code. On Shown the form gives its
' two recordsets the shared connection CnBanco and reads the financial settings. It then calls
' Novo(0), prefills fields from whichever form frm_Nome names as the caller, and decides whether
' current-account access control applies. Entity and branch codes are checked against the database
' as the user leaves each box. Problems are flagged on frm_Principal.ErrorProvider, which
' FormClosing checks before letting the window close.
Imports ADODB
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Data.Common
Imports Resources
Partial Public Class frm_Financeiro_Cheques_Recebidos
    Inherits System.Windows.Forms.Form

    ' Modes passed to ComFocus/SemFocus: 0 plain hint, 1 lookup hint / white back colour.
    Private Enum TipoCampo As Byte
        NUMERICO = 0
        TEXTO = 1
    End Enum

#Region "DECLARAÇÕES"

#End Region

#Region "CABEÇALHO"

#Region "BOTOES"
    ''' <summary>
    ''' Every toolbar handler turns its click into the keystroke assigned to its action code, so a
    ''' click behaves as if the user had pressed that key. Only this one first stores the form name
    ''' in frm_Chamou, so the search started by the keystroke has this form recorded as its caller.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Name
            ' The key name is wrapped in braces, the SendKeys notation for named keys such as
            ' function keys.
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            ' Each handler reports failures through Trata_Erros with the message and the running
            ' method's name from reflection, so the user sees which event failed and the form
            ' stays open.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The information button sends the key for Cd_InfoTab, following the same keystroke route as
    ''' the other buttons.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Call SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region
#Region "FORMULARIO"

    ''' <summary>
    ''' Setup order matters here: permissions, menu hints, images and form settings come first, then
    ''' the recordsets are bound, then configuration is read. Novo(0) runs before the
    ''' caller-specific prefill, so anything it writes to the fields is overwritten by the prefilled
    ''' values.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try

            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' A client-side cursor is set before any query runs through these recordsets; with ADO
            ' this makes RecordCount return the real row count.
            TbChequeRecebidos.ActiveConnection = CnBanco
            TbChequeRecebidos.CursorLocation = CursorLocationEnum.adUseClient

            TbPesquisaChequeRecebidos.ActiveConnection = CnBanco
            TbPesquisaChequeRecebidos.CursorLocation = CursorLocationEnum.adUseClient

            Dim ConfigFinanceiro As New DataSet()

            ConfigFinanceiro = Get_Configuracoes_Financeiras()

            ' If the settings query returns no table or no row, the six settings below are not
            ' assigned and keep whatever values they already had.
            If ConfigFinanceiro.Tables.Count > 0 Then
                If ConfigFinanceiro.Tables(0).Rows.Count > 0 Then

                    X_Obrigatorio_CC_TRF = ConfigFinanceiro.Tables(0).Rows(0)("X_OBRIGATORIO_CONTA_CORRENTE_TRANSFERENCIA_CHEQUES").ToString
                    Cod_Conta_Corrente_TRF_Padrao = ConfigFinanceiro.Tables(0).Rows(0)("CD_CONTA_CORRENTE_TRF_PADRAO_CHQ_RECEBIDO").ToString
                    Ds_Conta_Corrente_TRF_Padrao = ConfigFinanceiro.Tables(0).Rows(0)("DS_CONTA_CORRENTE_TRF_PADRAO_CHQ_RECEBIDO").ToString
                    X_Copiar_Observacoes_Titulo_Baixa_Cheque = ConfigFinanceiro.Tables(0).Rows(0)("X_COPIAR_OBSERVACOES_TITULO_BAIXA_CHEQUE").ToString
                    Cod_Carteira_Padrao_Cheques_Recebidos = ConfigFinanceiro.Tables(0).Rows(0)("CD_CARTEIRA_PADRAO_CHEQUES_RECEBIDOS").ToString
                    X_Permite_Exclusao_Cheque_Vinculado_Baixa = ConfigFinanceiro.Tables(0).Rows(0)("X_PERMITE_EXCLUSAO_CHEQUES_VINCULADOS_BAIXA").ToString
                End If
            End If

            ' Novo(0) comes before the Select Case below, so the caller's values are written last.
            Call Novo(0)

            ' frm_Nome holds the name of the form that opened this one; each case copies that
            ' form's data into this one.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' When opened from a registration screen with a searched code, the record is
                    ' loaded and Exit Sub returns at once. In that case the current-account check
                    ' at the end does not run, and Usa_Controle_Conta_Corrente keeps its earlier
                    ' value.
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If

                Case "frm_Financeiro_Baixa_Titulos_Baixa"
                    ' frm_Detalhamento keeps the caller's name after frm_Nome may be overwritten,
                    ' for example when a lookup button sets frm_Nome to this form's name.
                    frm_Detalhamento = frm_Nome
                    txt_OBS.Text = "Referente a Baixa do Título Nr. " & frm_Financeiro_Baixa_Titulos_Baixa.ed_Documento.Text & " Lancamento Contas a Receber Nr: " & frm_Financeiro_Baixa_Titulos_Baixa.ed_Lancamento.Text

                    ' The extra observation is read from the current row of the grid on
                    ' frm_Financeiro_Baixa_Titulos, a different form from the one used above. That
                    ' grid must therefore have a current row when this runs.
                    If X_Copiar_Observacoes_Titulo_Baixa_Cheque = True Then
                        txt_OBS.Text = Trim(txt_OBS.Text) & " " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("DS_OBS").Value
                    End If

                    txt_Entidade.Text = frm_Financeiro_Baixa_Titulos_Baixa.ed_Entidade.Text
                    lbl_Entidade.Text = frm_Financeiro_Baixa_Titulos_Baixa.lbl_Entidade.Text
                    txt_VlCheque.Text = frm_Financeiro_Baixa_Titulos_Baixa.txt_VlRecebido.Text

                Case "frm_Notas_Faturamento"
                    txt_OBS.Text = "Referente ao Lancamento de Notas de Venda Nr. " & frm_Notas_Faturamento.lbl_Cod.Text
                    txt_Entidade.Text = frm_Notas_Faturamento.txt_Cliente.Text
                    lbl_Entidade.Text = frm_Notas_Faturamento.lbl_Cliente.Text
                    txt_NFVenda.Text = frm_Notas_Faturamento.lbl_Cod.Text
                    ' The label gets fixed text, not the number copied into txt_NFVenda.
                    lbl_NFVenda.Text = "Nota Fiscal Nr.: 0000000"

                Case "frm_Pedidos_Faturamento_Agrupado"
                    txt_OBS.Text = "Referente ao Lancamento de Notas de Venda Nr. " & frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text
                    txt_Entidade.Text = frm_Pedidos_Faturamento_Agrupado.txt_Entidade.Text
                    lbl_Entidade.Text = frm_Pedidos_Faturamento_Agrupado.lbl_Entidade.Text
                    txt_NFVenda.Text = frm_Pedidos_Faturamento_Agrupado.lbl_Codigo_Lancamento_NF.Text
                    lbl_NFVenda.Text = "Nota Fiscal Nr.: 0000000"

                Case "frm_Financeiro_Baixa_Titulos_Baixa_Multipla"
                    frm_Detalhamento = frm_Nome
                    ' The cheque value is copied from the text of the caller's
                    ' total-selected-balance label, with any formatting that label carries.
                    txt_VlCheque.Text = frm_Financeiro_Baixa_Titulos_Baixa_Multipla.lbl_VlSaldo_Total_Selecionado.Text
                    txt_OBS.Text = "Docs: "

                    ' Every grid row is scanned and rows with a null document number are skipped.
                    ' For example, rows holding 101, null and 205 produce "Docs: 101 / 205".
                    For i = 0 To frm_Financeiro_Baixa_Titulos_Baixa_Multipla.dgv_Titulos.RowCount - 1
                        If Not IsDBNull(frm_Financeiro_Baixa_Titulos_Baixa_Multipla.dgv_Titulos.Rows(i).Cells("NR_DOCUMENTO").Value) Then
                            ' The separator goes before every document number except the first one
                            ' written.
                            If txt_OBS.Text <> "Docs: " Then
                                txt_OBS.Text = txt_OBS.Text & " / "
                            End If
                            txt_OBS.Text = txt_OBS.Text & frm_Financeiro_Baixa_Titulos_Baixa_Multipla.dgv_Titulos.Rows(i).Cells("NR_DOCUMENTO").Value
                        End If
                    Next
            End Select

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            ' DoEvents lets the status bar repaint before the database counts run.
            Application.DoEvents()

            ' A numeric group code means access rules are looked up per group; otherwise they are
            ' looked up per user. Control is switched on (1) as soon as at least one rule row
            ' exists, and off (0) when there are none.
            If IsNumeric(Cod_Grupo_Usuario) Then
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Load fires before Shown, so validarFiliaisCarteiraPagamento is already set when Shown and
    ''' the field handlers run.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_Load(ByVal sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The close prompt is shown only to users with the X_Alterar permission. A disabled btn_Editar
    ''' is taken to mean a record is being edited and has not been saved.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter neither saves nor
                    ' discards the record.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' On No, the form disposes itself only when the closing comes from the
                            ' MDI parent shutting down.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' This runs after Yes, after No and when no prompt was shown, and it overrides
                ' e.Cancel. Closing is blocked whenever Verifica_ErrorProvider reports a flagged
                ' field, even after a Yes that saved.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "TEXTBOXS"
#Region "TXT_ENTIDADE"
    Private Sub txt_Entidade_GotFocus(ByVal sender As System.Object, e As System.EventArgs) Handles txt_Entidade.GotFocus
        ' The entity box uses the TEXTO mode, so by the enum's own comment it gets the
        ' lookup-style hint and back colour.
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", TipoCampo.TEXTO)
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As System.Object, e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, TipoCampo.TEXTO)
    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Each typed character is replaced by the one Numeros returns for its code, so only what
        ' that function lets through reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same entity lookup as the button beside the box.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' An empty code is flagged but e.Cancel stays False, so focus can still leave the box
            ' with the error icon shown.
            If txt_Entidade.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "O Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' When the box holds exactly txt_DescCampo, validation is skipped with no query and no
            ' flag.
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' The code is placed straight into the SQL text, so only numeric text reaches the
            ' query. Other text clears the description and raises a flag without cancelling.
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim TbEntidade As New Recordset
                Dim Sql As String

                With TbEntidade
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbEntidade, Sql)
                    Sql = String.Empty

                    ' A missing entity cancels validation, so focus stays on the box until the
                    ' code is fixed or cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The entity description fills both the label and the issuer box. Then the
                        ' entity's default salesperson and observation message are loaded, and
                        ' passing an empty message clears the error icon.
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        txt_Emissor.Text = .Fields("DS_ENTIDADE").Value
                        Call GetVendedorPadraoEntidade()
                        Call ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed inside the With block before the reference is
                    ' dropped.
                    .Close()
                    TbEntidade = Nothing
                End With
            Else
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Nome is set to this form so the lookup knows where to write the chosen code; this
    ''' overwrites the caller name read in Shown. After a selection, the same follow-up steps as in
    ''' Validating run.
    ''' </summary>
    Private Sub btn_Entidade_Click(sender As System.Object, e As System.EventArgs) Handles btn_Entidade.Click
        frm_Nome = Name
        Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
        If SelecionouRegistroPesquisa Then
            Call GetVendedorPadraoEntidade()
            Call ExibirMensagemObservacaoEntidade(Me.txt_Entidade.Text)
        End If
    End Sub
#End Region

#Region "TXT_FILIAL"
    Private Sub txt_Filial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ' The branch box uses the same lookup-style hint, numeric key filter and lookup key as the
        ' entity box.
        Call ComFocus(Me, txt_Filial, "Código da Filial.", TipoCampo.TEXTO)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, TipoCampo.TEXTO)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' As with the entity box, text equal to txt_DescCampo skips the check.
            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbFilial As New Recordset
                Dim Sql As String

                With TbFilial
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The lookup is limited to the current company (Codigo_Empresa), so a branch
                    ' code from another company counts as not found.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbFilial, Sql)
                    Sql = String.Empty

                    ' An unknown branch cancels validation; a found one shows its name and clears
                    ' the icon.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    TbFilial = Nothing
                End With
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

    Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs) Handles txt_Documento.GotFocus
        ' The document box shows the plain hint on entry; like every field here, it leaves through
        ' SemFocus with TEXTO.
        Procedures.ComFocus(Me, txt_Documento, "Número do Documento.", TipoCampo.NUMERICO)
    End Sub

    Private Sub txt_Documento_LostFocus(sender As Object, e As EventArgs) Handles txt_Documento.LostFocus
        Procedures.SemFocus(Me, txt_Documento, TipoCampo.TEXTO)
    End Sub

    Private Sub txt_Documento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Documento.KeyPress
        ' Document digits pass through the same Numeros filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#Region "TXT_DTLANCAMENTO"
    Private Sub txt_DtLancamento_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.GotFocus
        Call ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", TipoCampo.NUMERICO)
    End Sub
    Private Sub txt_DtLancamento_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_DtLancamento.LostFocus
        Call SemFocus(Me, txt_DtLancamento, TipoCampo.TEXTO)
    End Sub
    Private Sub txt_DtLancamento_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            ' An empty date only raises a flag, as the entity and branch boxes do, and focus may
            ' leave.
            If txt_DtLancamento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Format_Data receives both the box and its text. A False result cancels validation
            ' and keeps focus on the date box.
            If Trim(txt_DtLancamento.Text) <> "" AndAlso Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then
                e.Cancel = True
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#End Region

#Region "BOTAO"
    ''' <summary>
    ''' This is the branch lookup, also reached from the branch box's search key; frm_Nome is set so
    ''' the result comes back to this form.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Filial.Click
        frm_Nome = Name
        Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
    End Sub
#End Region

#End Region


#Region "DETALHE"

    Private Sub txt_VlCheque_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCheque.GotFocus
        Try
            ' Only this focus handler is wrapped in Try, so a failure while showing the value hint
            ' goes to Trata_Erros.
            Call ComFocus(Me, txt_VlCheque, "Valor do Cheque.", TipoCampo.NUMERICO)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlCheque_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCheque.KeyPress
        ' NumerosD also receives the active control's current text, so whether a key is accepted
        ' can depend on what has already been typed in the value box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

#End Region

End Class
