' Copies a contract into a new one, formats the contract's value fields, and handles this form's
' loading, closing and keyboard shortcuts. Copiar_Registro inserts a copy of the contract header,
' reads the new code into Codigo_Pesquisado, then copies the fixed values, variable values and
' contracted services onto that code row by row. Toolbar buttons do no work themselves: each sends
' its configured shortcut key, and frm_Contratos_Gestao_KeyDown routes that key to Novo, Gravar,
' Localizar, Relatorio, Alterar, Excluir or Cancelar. Load must fill TbPermissoes and connect
' TbContratos_Gestao before Novo(0), because KeyDown and FormClosing read TbPermissoes, and
' FormClosed closes and releases both recordsets.
Imports ADODB
Imports Ninject
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios.Faturamento.Contratos
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Duplicates the loaded contract as a new record. Every child copy is an INSERT ... SELECT
    ''' that reads one source row by its key and replaces only the contract link, the user columns
    ''' and (for children) the creation/update dates. Afterwards Localizar is called with
    ''' Codigo_Pesquisado holding the new contract's code.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            ' lbl_Cod.Text is concatenated straight into every WHERE clause below, so this numeric
            ' check is what keeps those statements valid.
            If Not IsNumeric(lbl_Cod.Text) Then MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title) : Exit Sub
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' DoEvents lets the status bar repaint before the statements that follow run.
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro." : Application.DoEvents()
            ' CD_CONTRATO is not in the column list, so the database supplies the new key. Both
            ' CD_USUARIO and CD_USUARIOAT become the current user, and DT_INICIO/DT_FIM are copied
            ' unchanged from the source.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_CONTRATOS_GESTAO " &
                                        "(CD_ENTIDADE, CD_SERVICO, CD_INDICE, " &
                                        "    CD_USUARIO,             CD_USUARIOAT,       " &
                                        "DS_OBS, DT_INICIO, DT_FIM, CD_EMPRESA, CD_FILIAL, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_LOCAL_PRESTACAO, DS_OBS_INTERNA, CD_EQUIPAMENTO, DS_COMENTARIOS)" &
                                        "SELECT                                CD_ENTIDADE, CD_SERVICO, CD_INDICE, " &
                                Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                        "DS_OBS, DT_INICIO, DT_FIM, CD_EMPRESA, CD_FILIAL, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_LOCAL_PRESTACAO, DS_OBS_INTERNA, CD_EQUIPAMENTO, DS_COMENTARIOS " &
                                        "FROM DBO.TBL_CONTRATOS_GESTAO WHERE (CD_CONTRATO = " & lbl_Cod.Text & ")")

            ' Codigo_Pesquisado becomes the parent code for every child copy below, so this lookup
            ' has to follow the header insert before any other insert runs.
            Codigo_Pesquisado = Busca_Identity("TBL_CONTRATOS_GESTAO")

            Dim TbAux As New ADODB.Recordset

            With TbAux
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the ">
                ' 0" checks below depend on.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Valores Fixos ." : Application.DoEvents()

            Dim StTbl As String

            With TbAux
                ' State 1 is ADO's open state; the recordset is closed before Abrir_RecordSet
                ' reopens the same object with a new query.
                If .State = 1 Then .Close()

                ' Only the keys are fetched here; each key then drives one INSERT ... SELECT, so
                ' one source row yields exactly one copy.
                StTbl = "SELECT CD_VALOR_FIXO FROM DBO.TBL_CONTRATOS_GESTAO_VALORES_FIXOS WHERE (CD_CONTRATO = " & lbl_Cod.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, StTbl)

                StTbl = String.Empty

                If .RecordCount > 0 Then
                    Do While Not .EOF
                        ' The copy points at the new contract, gets the current user in both user
                        ' columns and GETDATE() for DT_CADASTRO and DT_ATUALIZACAO. Dates,
                        ' quantity, value, the twelve monthly period flags and X_ATIVO are carried
                        ' over as they are.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_CONTRATOS_GESTAO_VALORES_FIXOS " &
                                                  "(CD_INDICE, CD_CONTRATO,       " &
                                                  "CD_USUARIO,           CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, " &
                                                  "DS_COMPLEMENTO_SERVICO, DS_OBS, DT_INICIO, DT_FIM, DT_REAJUSTE, " &
                                                  "NR_QUANTIDADE, VL_VALOR, " &
                                                  "X_PERIODO_JANEIRO, X_PERIODO_FEVEREIRO, X_PERIODO_MARCO, X_PERIODO_ABRIL, X_PERIODO_MAIO, " &
                                                  "X_PERIODO_JUNHO, X_PERIODO_JULHO, X_PERIODO_AGOSTO, X_PERIODO_SETEMBRO, X_PERIODO_OUTUBRO, " &
                                                  "X_PERIODO_NOVEMBRO, X_PERIODO_DEZEMBRO, " &
                                                  "CD_SERVICO, X_ATIVO, " &
                                                  "CD_VENDEDOR, DS_CODIGO_AUXILIAR)" &
                                                  "SELECT                                              CD_INDICE, " &
                            Codigo_Pesquisado & ",  " &
                            Codigo_Usuario & ", " & Codigo_Usuario & ", GETDATE(), GETDATE(), " &
                            "DS_COMPLEMENTO_SERVICO, DS_OBS, DT_INICIO, DT_FIM, DT_REAJUSTE, " &
                            "NR_QUANTIDADE, VL_VALOR, " &
                            "X_PERIODO_JANEIRO, X_PERIODO_FEVEREIRO, X_PERIODO_MARCO, X_PERIODO_ABRIL, X_PERIODO_MAIO, " &
                            "X_PERIODO_JUNHO, X_PERIODO_JULHO, X_PERIODO_AGOSTO, X_PERIODO_SETEMBRO, X_PERIODO_OUTUBRO, " &
                            "X_PERIODO_NOVEMBRO, X_PERIODO_DEZEMBRO, " &
                            "CD_SERVICO, X_ATIVO, " &
                            "CD_VENDEDOR, DS_CODIGO_AUXILIAR " &
                            "FROM DBO.TBL_CONTRATOS_GESTAO_VALORES_FIXOS WITH (NOLOCK) WHERE  (CD_VALOR_FIXO = " & .Fields("CD_VALOR_FIXO").Value & ")")

                        ' Without MoveNext the loop would re-copy the same fixed value forever.
                        .MoveNext()
                    Loop
                End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Valores Variáveis." : Application.DoEvents()

            With TbAux
                If .State = 1 Then .Close()

                ' Variable values are tied to a contract through CD_CONTRATO_VINCULADO, not
                ' CD_CONTRATO as in the other child tables.
                StTbl = "SELECT CD_VALOR_VARIAVEL FROM DBO.TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS " &
                        " WHERE CD_CONTRATO_VINCULADO = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, StTbl)

                StTbl = String.Empty

                If .RecordCount > 0 Then
                    Do While Not .EOF
                        ' CD_CONTRATO_VINCULADO is repointed to Codigo_Pesquisado while
                        ' NR_CONTRATO is copied unchanged. The WHERE filters on both the source
                        ' contract and the row key.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS " &
                            "(CD_ENTIDADE, " &
                            "CD_SERVICO, " &
                            "CD_USUARIO             , " &
                            "CD_USUARIOAT,         " &
                            "DS_OBS, DT_LANCAMENTO, DT_CADASTRO, DT_ATUALIZACAO, " &
                            "NR_QUANTIDADE, VL_UNITARIO, " &
                            "DT_INICIO, DT_FIM, " &
                            "CD_EMPRESA, CD_FILIAL, " &
                            "X_ATIVO, " &
                            "DS_REFERENTE, CD_OBRA, VL_MATERIAIS, " &
                            "CD_CONTRATO_VINCULADO, NR_CONTRATO, " &
                            "CD_VENDEDOR, DS_CODIGO_AUXILIAR)" &
                            "SELECT                                                  CD_ENTIDADE, " &
                            "CD_SERVICO," & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                            "DS_OBS, DT_LANCAMENTO,   GETDATE(),      GETDATE(), " &
                            "NR_QUANTIDADE, VL_UNITARIO, " &
                            "DT_INICIO, DT_FIM, " &
                            "CD_EMPRESA, CD_FILIAL, " &
                            "X_ATIVO, " &
                            "DS_REFERENTE, CD_OBRA, VL_MATERIAIS, " &
                            "" & Codigo_Pesquisado & ", NR_CONTRATO, " &
                            "CD_VENDEDOR, DS_CODIGO_AUXILIAR  " &
                            "FROM DBO.TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS " &
                            "WHERE (CD_CONTRATO_VINCULADO = " & lbl_Cod.Text & ") AND (CD_VALOR_VARIAVEL = " & .Fields("CD_VALOR_VARIAVEL").Value & ")")

                        .MoveNext()
                    Loop
                End If
            End With

            ' TbAux is released here because the contracted services use their own recordset.
            TbAux.Close()
            TbAux = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Valores Contratados." : Application.DoEvents()

            Dim TbServicos_Contrato As New ADODB.Recordset

            With TbServicos_Contrato
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'Copiando Valores Contratados.

            With TbServicos_Contrato
                If .State = 1 Then .Close()

                ' The whole row is selected, but the loop reads only CD_CODIGO and lets the INSERT
                ' ... SELECT pull the other columns.
                StTbl = "SELECT * FROM DBO.TBL_SERVICO_CONTRATO  WHERE CD_CONTRATO = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbServicos_Contrato, StTbl)

                StTbl = String.Empty

                If .RecordCount > 0 Then
                    Do While Not .EOF
                        ' Quantity, service value and VL_SALDO are copied as they are, so the new
                        ' contract starts with the source's balance. The dates are reset with
                        ' GETDATE().
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_SERVICO_CONTRATO (CD_CONTRATO , CD_SERVICO, CD_VENDEDOR, DT_LANCAMENTO, VL_QUANTIDADE, VL_SERVICO, VL_SALDO, DS_OBSERVACOES, " &
                                                                                        "DT_CADASTRO, DT_ATUALIZACAO, " &
                                                                                        "CD_USUARIO, " &
                                               "               CD_USUARIOAT,       " &
                                                                                        "DT_INICIO, DT_FIM)" &
                                                  "SELECT                     " & Codigo_Pesquisado & ", CD_SERVICO, CD_VENDEDOR, DT_LANCAMENTO, VL_QUANTIDADE, VL_SERVICO, VL_SALDO, DS_OBSERVACOES, " &
                                                                               "GETDATE(), GETDATE(), " &
                                                                                        "" & Codigo_Usuario & ", " & Codigo_Usuario & ", " &
                                                                                        "DT_INICIO, DT_FIM " &
                                                  "FROM DBO.TBL_SERVICO_CONTRATO WHERE (CD_CONTRATO = " & lbl_Cod.Text & ") And (CD_CODIGO = " & .Fields("CD_CODIGO").Value & ")")
                        .MoveNext()
                    Loop
                End If
            End With

            TbServicos_Contrato.Close()
            TbServicos_Contrato = Nothing

            ' This message appears only after all three child tables have been copied; an
            ' exception before it jumps to the Catch.
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Localizar runs after the copy, when Codigo_Pesquisado holds the new code.
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises three value boxes. Contract and converted values use numeroCasasDecimais, and any
    ''' zero, negative or non-numeric entry is shown as a formatted zero. The exchange rate always
    ''' uses four places. For example, "-5" in txt_VlContrato becomes
    ''' ConverterValorCasasDecimais(numeroCasasDecimais, 0), while "12,5" becomes
    ''' ConverterValorCasasDecimais(numeroCasasDecimais, 12.5).
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos." : Application.DoEvents()

            ' IIf below evaluates both branches, so CDec(txt_VlContrato.Text) runs even when the
            ' zero branch is chosen; forcing non-numeric text to 0 first keeps CDec from throwing.
            If Not IsNumeric(txt_VlContrato.Text) Then
                txt_VlContrato.Text = 0
            End If

            txt_VlContrato.Text = IIf(Funcoes.ToDecimal(txt_VlContrato.Text, 0) <= 0, Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, Decimal.Zero), Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, CDec(txt_VlContrato.Text)))

            If Not IsNumeric(txtValorConvertido.Text) Then
                txtValorConvertido.Text = 0
            End If

            ' The same two-step rule applies to the converted value, for the same reason.
            txtValorConvertido.Text = IIf(Funcoes.ToDecimal(txtValorConvertido.Text, 0) <= 0, Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, Decimal.Zero), Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, CDec(txtValorConvertido.Text)))

            ' If() short-circuits, so CDec only runs on numeric text. Unlike the two fields above,
            ' a negative rate is formatted, not clamped to zero.
            txtValorCotacao.Text = If(Not IsNumeric(txtValorCotacao.Text), "0,0000", Funcoes.ConverterValorCasasDecimais(4, CDec(txtValorCotacao.Text)))

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes only recordsets that are still open (State 1), then drops the references and calls
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            With TbContratos_Gestao
                If .State = 1 Then .Close()
            End With
            TbContratos_Gestao = Nothing

            With TbPermissoes
                If .State = 1 Then .Close()
            End With
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The save prompt appears only for users with X_Alterar permission, and only while btn_Editar
    ''' is disabled, which the message treats as unsaved. Yes saves and No discards pending error
    ''' marks; on No, Me.Dispose() runs only when the MDI parent is closing. Cancel stops the close.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' After Yes or No, the close is still cancelled whenever Verifica_ErrorProvider
                ' returns True for this form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each shortcut fires only when Shift is not held, and the first match exits. Toolbar buttons
    ''' reach these same branches through SendKeys.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)
                If txt_Entidade.Enabled Then txt_Entidade.Focus()
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' The save question is asked only when the user may alter records, an edit is
                ' pending (btn_Editar disabled) and Verifica_Localizar returns True for
                ' lbl_Cod.Text.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONTRATOS_GESTAO", "CD_CONTRATO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Outstanding error marks stop the search before frm_Nome is set and before
                ' frm_PesqContratos_Gestao opens through Centra_Pesquisa; Localizar is then
                ' called.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqContratos_Gestao, "frm_Contratos_Gestao", False, False)
                Localizar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio(1)
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to txt_Entidade before Cancelar runs.
                If txt_Entidade.Enabled Then txt_Entidade.Focus()
                Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_CONTRATOS_GESTAO", "SEL_CONTRATOS_GESTAO")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Closing raises FormClosing, so the unsaved-record prompt still applies on this
                ' path.
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press reaching the form goes through Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The tab order is recalculated with the DownFirst scheme before the other setup steps.
        Dim com As New TabOrderManager(Me)
        Dim _tab As TabOrderManager.TabScheme
        Try
            ' The embedded employee search control is relabelled here.
            DirectCast(ehtFuncionario.Child, ucPesquisaFuncionario).lblDesc.Text = "Responsável"

            _tab = TabOrderManager.TabScheme.DownFirst
            com.SetTabOrder(_tab)

            ' TbPermissoes is filled before anything else, because FormClosing and the search
            ' shortcut read its X_ALTERAR field.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            ' The flag comes from the system default settings table and is read once when the form
            ' loads.
            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' The main recordset gets its connection and client cursor here, before Novo(0) and
            ' any later load use it.
            With TbContratos_Gestao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The database context comes from the Ninject kernel and is shared with the
            ' ContratosServico built from it.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _contratosServico = New ContratosServico(_contexto)

            Novo(0)
            ' btn_Horas_Contrato is disabled when txt_Codigo is still empty after Novo(0).
            If txt_Codigo.Text = "" Then
                btn_Horas_Contrato.Enabled = False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_OBS.KeyPress
        ' Each typed character is passed through Letras before it reaches the observations box.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try
            ' Busca_Descricao_Tecla gives the SendKeys name of the configured key, so clicking and
            ' pressing the key follow the same path through frm_Contratos_Gestao_KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set to this form's name before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
