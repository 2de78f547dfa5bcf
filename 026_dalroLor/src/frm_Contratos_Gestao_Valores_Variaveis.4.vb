' Loads and edits one variable value of a contract through an ADO recordset on the
' SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS view, using keyboard shortcuts and close handling.
' Localizar reads the code left in Codigo_Pesquisado, copies the row into text boxes and labels,
' then refreshes the grid, sets the buttons and formats the numbers. Novo resets the form for a
' new entry and can offer to save pending changes first. Load binds the recordset to the shared
' connection and loads TbPermissoes before calling Novo(0); the closing handlers read
' TbPermissoes, and FormClosed closes and releases both recordsets.
Imports System.Data.SqlClient
Imports ADODB
Imports nMivorio.TabOrder
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Runtime.InteropServices
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento.Contratos
Imports Mivorio.Empresarial.Design.ViewModels

Partial Public Class frm_Contratos_Gestao_Valores_Variaveis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the record whose code is in Codigo_Pesquisado, so that value must be set before the
    ''' call, for example by the search dialog opened from KeyDown.
    ''' </summary>
    Private Sub Localizar()
        Try


            ' A code of 0 means no record was chosen, so the form is left as it is.
            If Codigo_Pesquisado = 0 Then Return
            validaDigitacao = False
            Type_Cast(Me)

            ' estaPesquisando stays True while the fields are filled, and is reset on both the
            ' success path and the error path.
            estaPesquisando = True
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbContratos_Gestao_Valores_Variaveis
                ' An ADO recordset cannot be opened again while it is still open, so any earlier
                ' query is closed first.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                Dim _sqlstr As String = "SELECT * FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS WHERE (CD_VALOR_VARIAVEL = " & Codigo_Pesquisado & ")"

                .Open(_sqlstr, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' The code is cleared once it has been used, so a later call loads nothing until a
                ' new code is chosen.
                Codigo_Pesquisado = 0

                _sqlstr = String.Empty

                ' Each field is copied only when it holds a number, date or non-null value;
                ' otherwise its control keeps whatever text it already had.
                If IsNumeric(.Fields("CD_VALOR_VARIAVEL").Value) Then lbl_Cod.Text = .Fields("CD_VALOR_VARIAVEL").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_SERVICO").Value) Then txt_Servico.Text = .Fields("CD_SERVICO").Value
                If IsNumeric(.Fields("VL_UNITARIO").Value) Then txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                If IsNumeric(.Fields("VL_CONVERTIDO").Value) Then
                    txtValorConvertido.Text = .Fields("VL_CONVERTIDO").Value
                End If
                If IsNumeric(.Fields("VL_MATERIAIS").Value) Then txt_VlMateriais.Text = .Fields("VL_MATERIAIS").Value
                If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                If IsNumeric(.Fields("CD_OBRA").Value) Then txt_Obra.Text = .Fields("CD_OBRA").Value
                ' A stored total that is non-zero is used as it is, e.g. 80 shows 80. A null or
                ' zero total is replaced by unit price times quantity, e.g. 12.50 × 4 = 50. If
                ' either of those two is not numeric, the total is 0.
                txtVlTotalServico.Text = If(IsNumeric(.Fields("VL_TOTAL_SERVICO").Value) AndAlso CDec(.Fields("VL_TOTAL_SERVICO").Value) <> 0, .Fields("VL_TOTAL_SERVICO").Value, If(IsNumeric(.Fields("VL_UNITARIO").Value) AndAlso IsNumeric(.Fields("NR_QUANTIDADE").Value), .Fields("VL_UNITARIO").Value * .Fields("NR_QUANTIDADE").Value, 0))
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If Not IsDBNull(.Fields("DS_REFERENTE").Value) Then txt_Referente.Text = .Fields("DS_REFERENTE").Value
                If Not IsDBNull(.Fields("NR_CONTRATO").Value) Then txt_NrContrato.Text = .Fields("NR_CONTRATO").Value
                If Not IsDBNull(.Fields("CD_CONTRATO_VINCULADO").Value) Then txt_Contrato.Text = .Fields("CD_CONTRATO_VINCULADO").Value

                If IsDate(.Fields("DT_LANCAMENTO").Value) Then txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value
                If IsDate(.Fields("DT_INICIO").Value) Then txt_DtInicial.Text = .Fields("DT_INICIO").Value
                If IsDate(.Fields("DT_FIM").Value) Then txt_DtFinal.Text = .Fields("DT_FIM").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If Not IsDBNull(.Fields("CD_VENDEDOR").Value) Then txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                ' The seller name is read only when a seller code and a name exist.
                If Not IsDBNull(.Fields("CD_VENDEDOR").Value) AndAlso Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then lbl_Vendedor.Text = .Fields("DS_VENDEDOR").Value
                If Not IsDBNull(.Fields("DS_CODIGO_AUXILIAR").Value) Then txt_Codigo_Auxiliar.Text = .Fields("DS_CODIGO_AUXILIAR").Value
                ' codigoContrato is kept in a variable, not a control, and is overwritten only
                ' when the row has a contract.
                If Not IsDBNull(.Fields("CD_CONTRATO").Value) Then codigoContrato = .Fields("CD_CONTRATO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                If Not IsDBNull(.Fields("DS_SERVICO").Value) Then lbl_Servico.Text = .Fields("DS_SERVICO").Value
                If Not IsDBNull(.Fields("DS_OBRA").Value) Then lbl_Obra.Text = .Fields("DS_OBRA").Value
            End With

            If Me.ActiveControl IsNot Nothing Then Variaveis.txt_DescCampo = Me.ActiveControl.Text

            ' The grid, the button state (4) and the number formatting run after the fields are
            ' filled, because Formata_Campos reformats the raw database values just copied in.
            Carrega_Grid_Valores_Variaveis()
            Controla_Botoes(4)
            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."
            estaPesquisando = False
        Catch ex As Exception
            estaPesquisando = False
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user's request: it does nothing while New is disabled, and while Edit is
    ''' disabled (a record is being edited) it asks whether to save first. Comando 2 closes the
    ''' recordset instead. Other values skip both checks.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If Not btn_Editar.Enabled Then
                    If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes) Then Gravar(0)
                End If
            End If

            If Comando = 2 Then If TbContratos_Gestao_Valores_Variaveis.State = ObjectStateEnum.adStateOpen Then TbContratos_Gestao_Valores_Variaveis.Close()

            Type_Cast(Me)
            Controla_Botoes(1)

            ' A converted value of zero, or text read with 0 as the fallback, starts the currency
            ' conversion; any other value only adjusts how the converted-value field is used.
            If Funcoes.ToDecimal(txtValorConvertido.Text, 0D) = 0 Then
                RealizarProcessoConversaoMoeda()
            Else
                ControlarUsoCampoValorConvertido()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every numeric text box is first given a zero when it is not numeric, so the CDbl and CDec
    ''' conversions below never meet text they cannot parse.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 0
            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = ConverterValorCasasDecimais(numeroCasasDecimais, 0)
            If Not IsNumeric(txt_VlMateriais.Text) Then txt_VlMateriais.Text = 0
            If Not IsNumeric(txtValorConvertido.Text) Then txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, 0)
            If Not IsNumeric(txtVlTotalServico.Text) Then txtVlTotalServico.Text = ConverterValorCasasDecimais(numeroCasasDecimais, 0)

            ' Quantity and materials use the "Standard" format, with two decimals and group
            ' separators taken from the current culture (e.g. 1234.5 becomes 1,234.50 in English).
            ' The money fields use numeroCasasDecimais instead.
            txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "Standard")
            txt_VlUnitario.Text = ConverterValorCasasDecimais(numeroCasasDecimais, CDec(txt_VlUnitario.Text))
            txt_VlMateriais.Text = Format(CDbl(txt_VlMateriais.Text), "Standard")

            txtValorConvertido.Text = ConverterValorCasasDecimais(numeroCasasDecimais, CDec(txtValorConvertido.Text))
            txtVlTotalServico.Text = ConverterValorCasasDecimais(numeroCasasDecimais, CDec(txtVlTotalServico.Text))

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_Valores_Variaveis_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' Both recordsets are closed before their references are dropped, so no open cursor
            ' stays on the shared connection.
            If TbContratos_Gestao_Valores_Variaveis.State = ObjectStateEnum.adStateOpen Then TbContratos_Gestao_Valores_Variaveis.Close()
            TbContratos_Gestao_Valores_Variaveis = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_Valores_Variaveis_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Only users allowed to change records are asked about unsaved data; for anyone else
            ' the form closes without a prompt.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled Edit button marks a record that is still being edited and is not yet
                ' saved.
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, choosing No disposes the form
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If

                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and skips the error-provider check below.
                            e.Cancel = True
                            Exit Sub

                    End Select
                End If
                ' After Yes or No, the result of Verifica_ErrorProvider decides whether the close
                ' is cancelled, so errors left by a failed save keep the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_Valores_Variaveis_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Each shortcut works only while Shift is not held; its key code comes from the shared
            ' Cd_ constants.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Entidade.Enabled Then txt_Entidade.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                ' The search shortcut is ignored whenever the search button is hidden.
                If Not btn_Pesquisar.Visible Then Exit Sub

                e.Handled = False
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        ' The save prompt appears only while editing, for users allowed to change
                        ' records, and only when Verifica_Localizar accepts the current code for
                        ' this table.
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS", "CD_VALOR_VARIAVEL", 0) Then
                            If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes) Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' The search is abandoned while the error provider still reports errors, so an
                ' invalid edit is never replaced by another record.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                frm_Nome = Me.Name
                ' After the search dialog, Localizar loads whatever Codigo_Pesquisado now holds;
                ' if it is still 0, nothing changes.
                Centra_Pesquisa(frm_PesqContratos_Gestao_Valores_Variaveis, "frm_Contratos_Gestao_Valores_Variaveis", False, False)
                Localizar()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio(0)

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the first field before Cancelar runs.
                If txt_Entidade.Enabled Then txt_Entidade.Focus()
                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS", "SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_Valores_Variaveis_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_Valores_Variaveis_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ' The tab order runs across each row first, then down.
        Dim tabOrderMgrCadastro As New TabOrderManager(Me)

        Try

            tabOrderMgrCadastro.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            ' Permissions are loaded first, because FormClosing and KeyDown read X_Alterar from
            ' TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, Nav_Bar)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' The connection and client-side cursor are set here, before any call to Localizar
            ' opens the recordset.
            TbContratos_Gestao_Valores_Variaveis.ActiveConnection = ConexaoBd.CnBanco
            TbContratos_Gestao_Valores_Variaveis.CursorLocation = CursorLocationEnum.adUseClient

            Alinha_Header()

            ' frm_Nome holds the name of the form that opened this one; it is copied now, because
            ' KeyDown overwrites it with this form's name before each search.
            frm_Chamou_Local = frm_Nome

            _contratosServico = New ContratosServico(IoC.Kernel.Get(Of BancoContexto)())
            'Trecho de codigo caso o form ingresso de valores varia seja aberto pelo contratos gestão
            If Trim(frm_Chamou_Local) = "frm_Contratos_Gestao" Then
                codigoContrato = frm_Contratos_Gestao.txt_Codigo.Text
                lkb_Contrato.Visible = False
                txt_Contrato.Visible = False
                btn_Contrato.Visible = False
                lbl_Contrato.Visible = False
            End If

            ' The form starts on a blank entry, which also sets the buttons and runs the currency
            ' check in Novo.
            Novo(0)
            Dim dt = New DataSet
            dt = Get_Configuracoes_Faturamento()
            If dt.Tables.Count > 0 Then
                If (dt.Tables(0).Rows.Count > 0) Then
                    ' The date filter flag is taken from the first row of the first table only,
                    ' and is left unchanged when the configuration query returns no rows.
                    X_Filtrar_Dt_Login_Vl_Variavel_Contrato = CBool(dt.Tables(0).Rows(0).Item("X_FILTRAR_DT_LOGIN_VL_VARIAVEL_CONTRATO").ToString)
                End If
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
