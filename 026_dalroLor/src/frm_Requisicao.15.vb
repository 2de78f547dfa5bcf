' Looks up accounting codes and copies requisitions on this form. Numeric codes typed into the
' accounting-table and account boxes are looked up in the database on validation or search, their
' descriptions fill the matching labels, and the ErrorProvider on frm_Principal flags codes with
' no row. The account lookup also sets the form-level flags X_Obriga_AFI and X_Obriga_OT. The
' Validating handlers of txt_Nr_Controle and txt_Ordem_Trabalho read these flags to decide whether
' an empty box is marked as required, so those checks reflect the last account looked up. Enter in
' txt_Nr_Controle saves or offers to save the record and can open the item details. Copying checks
' a per-user permission, then inside one transaction duplicates the header, item and service rows
' under a new key and reloads the form.
Partial Public Class frm_Requisicao
    Inherits System.Windows.Forms.Form

#Region "ABA ITENS / SERVIÇOS"

#Region "Tabela Contábil"
    ''' <summary>
    ''' Shows the description of the typed accounting-table code in lbl_TabelaContabil; setting
    ''' e.Cancel keeps focus in the box while the code has no matching row.
    ''' </summary>
    Private Sub txt_TabelaContabil_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaContabil.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo the whole check is skipped, leaving the
            ' label and error icon as they were.
            If txt_TabelaContabil.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text is queried, because it is concatenated straight into the WHERE
            ' clause; for example "12" yields WHERE CD_TABELA_CONTABIL = 12. Empty or non-numeric
            ' text falls to the Else branch and passes validation.
            If IsNumeric(txt_TabelaContabil.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Tb1 As New ADODB.Recordset
                Dim SQL As String

                With Tb1
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount report the real row count, which the
                    ' zero test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    SQL = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text

                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb1, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                Tb1 = Nothing
            Else
                ' Non-numeric input clears the description and any earlier error, so an emptied
                ' box no longer shows the old table.
                lbl_TabelaContabil.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Ordem Trabalho"
    Private Sub txt_Ordem_Trabalho_GotFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Trabalho.GotFocus
        Call ComFocus(Me, txt_Ordem_Trabalho, "Ordem Trabalho.", 1)
    End Sub

    Private Sub txt_Ordem_Trabalho_LostFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Trabalho.LostFocus
        Call SemFocus(Me, txt_Ordem_Trabalho, 1)
    End Sub
#End Region

#Region "Número Controle"
    Private Sub txt_Nr_Controle_GotFocus(sender As Object, e As EventArgs) Handles txt_Nr_Controle.GotFocus
        Call ComFocus(Me, txt_Nr_Controle, "Número de Controle.", 1)
    End Sub

    ''' <summary>
    ''' Enter here drives the save flow: an unsaved record is saved, a saved one may be saved again,
    ''' then focus moves on and the item details can be opened.
    ''' </summary>
    Private Sub txt_Nr_Controle_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Nr_Controle.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' Suppressing the key press stops the Enter from reaching the text box as input.
            e.SuppressKeyPress = True

            'Gravar Registro
            If Not IsNumeric(lbl_Cod.Text) Then
                ' lbl_Cod holds no numeric code yet, so the record has not been saved and
                ' Gravar(0) saves it; if lbl_Cod is still not numeric afterwards the save did not
                ' produce a code and the rest of the flow is abandoned.
                Call Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' Focus moves to the next control by sending a Tab keystroke, because the Enter itself
            ' was suppressed.
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then
                SendKeys.Send("{TAB }")
            End If

            ' When btn_Salvar is disabled after the save steps, the user is asked whether to go on
            ' to the item details, which reuses the details button handler.
            If btn_Salvar.Enabled = False Then
                If MsgBox("Deseja Informar os Itens?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call btn_Detalhamento_Itens_Click(Me, e)
                End If
            End If

        End If
    End Sub

    Private Sub txt_Nr_Controle_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Nr_Controle.LostFocus
        Call SemFocus(Me, txt_Nr_Controle, 1)
    End Sub
#End Region

#Region "Conta Contábil"

    ''' <summary>
    ''' Opens the account search, then runs the same lookup as txt_Conta_Contabil_Validating on
    ''' whatever the box holds after Centra_Pesquisa returns. It has no CancelEventArgs, so an
    ''' unknown code only gets the error icon.
    ''' </summary>
    Private Sub btn_Conta_Contabil_Click(sender As Object, e As EventArgs) Handles btn_Conta_Contabil.Click
        Try
            ' frm_Nome is set before the search opens, so it holds this form's name for the whole
            ' search.
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_Pesq_Plano_Contas_AFI_OT, "", False, False)

            If IsNumeric(txt_Conta_Contabil.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()

                Dim Tb1 As New ADODB.Recordset
                Dim SQL As String

                With Tb1
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The account must exist for the current company: both CD_CONTA_CONTABIL and
                    ' CD_EMPRESA = Codigo_Empresa are matched.
                    SQL = "SELECT X_OBRIGA_OT, X_OBRIGA_AFI, CD_CONTA_CONTABIL , DS_CONTA FROM DBO.SEL_PLANO_CONTAS_AFI_OT WHERE CD_CONTA_CONTABIL = " & txt_Conta_Contabil.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb1, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Conta_Contabil.Text = .Fields("DS_CONTA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)

                        ' These flags stay on the form and are read later by
                        ' txt_Nr_Controle_Validating and txt_Ordem_Trabalho_Validating.
                        X_Obriga_AFI = .Fields("X_OBRIGA_AFI").Value
                        X_Obriga_OT = .Fields("X_OBRIGA_OT").Value

                        ' When the account does not require a control number or work order, an
                        ' icon left on that box by an earlier account is cleared. No icon is added
                        ' here when a flag is True; that happens only in the box's own validation.
                        If X_Obriga_AFI = False Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        If X_Obriga_OT = False Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                    .Close()
                End With

                Tb1 = Nothing
            Else
                ' With no numeric account, all three error icons are cleared and both flags reset
                ' to False, so neither box is treated as required.
                lbl_Conta_Contabil.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)

                X_Obriga_OT = False
                X_Obriga_AFI = False
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil.GotFocus
        Call ComFocus(Me, txt_Conta_Contabil, "Código da Conta Contabil.", 1)
    End Sub

    Private Sub txt_Conta_Contabil_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil.LostFocus
        Call SemFocus(Me, txt_Conta_Contabil, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key whose code equals Cd_Campo_Pesq opens the same search as the account
    ''' button.
    ''' </summary>
    Private Sub txt_Conta_Contabil_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil.KeyDown
        Try
            Try
                If e.KeyCode = Cd_Campo_Pesq Then Call btn_Conta_Contabil_Click(sender, e)
            Catch ex As Exception
                Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            End Try
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it, so
        ' Numeros alone decides what reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Does the same lookup as btn_Conta_Contabil_Click without opening the search, and sets
    ''' e.Cancel when the code has no row for the company. Example: an account with X_OBRIGA_OT True
    ''' and X_OBRIGA_AFI False sets X_Obriga_OT True and clears any icon on txt_Nr_Controle. Leaving
    ''' txt_Ordem_Trabalho empty afterwards then shows the required message.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil.Validating
        Try
            If txt_Conta_Contabil.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Contabil.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                Application.DoEvents()

                Dim Tb1 As New ADODB.Recordset
                Dim SQL As String

                With Tb1
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    SQL = "SELECT X_OBRIGA_OT, X_OBRIGA_AFI, DS_CONTA, CD_CONTA_CONTABIL FROM DBO.SEL_PLANO_CONTAS_AFI_OT WHERE CD_CONTA_CONTABIL = " & txt_Conta_Contabil.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb1, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Contabil.Text = .Fields("DS_CONTA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)

                        X_Obriga_AFI = .Fields("X_OBRIGA_AFI").Value
                        X_Obriga_OT = .Fields("X_OBRIGA_OT").Value

                        If X_Obriga_AFI = False Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        If X_Obriga_OT = False Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                    .Close()
                End With

                Tb1 = Nothing
            Else
                lbl_Conta_Contabil.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)

                X_Obriga_OT = False
                X_Obriga_AFI = False
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only sets the error icon and never sets e.Cancel, so an empty required work order does not
    ''' block leaving the box; the flag comes from the last account lookup.
    ''' </summary>
    Private Sub txt_Ordem_Trabalho_Validating(sender As Object, e As  _
        System.ComponentModel.CancelEventArgs) Handles txt_Ordem_Trabalho.Validating

        If X_Obriga_OT = True Then
            If txt_Ordem_Trabalho.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "Ordem de Trabalho é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
            End If
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Trabalho, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule to the control number using X_Obriga_AFI: empty text with the flag set
    ''' shows the required message, otherwise any icon is cleared.
    ''' </summary>
    Private Sub txt_Nr_Controle_Validating(sender As Object, e As  _
       System.ComponentModel.CancelEventArgs) Handles txt_Nr_Controle.Validating

        If X_Obriga_AFI = True Then
            If txt_Nr_Controle.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "Número de Controle é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
            End If
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Nr_Controle, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

#End Region

#End Region

#Region "ITENS / SERVIÇOS"

    ''' <summary>
    ''' Returns True after showing an error when the requisition in txt_Codigo is referenced in the
    ''' praticagem fueling table or maintenance-order table; False means neither references it.
    ''' </summary>
    Private Function ValidarRequisaoOrigemPraticagem() As Boolean
        ' Val turns non-numeric text into 0, so an empty code searches for CD_REQUISICAO = 0, and
        ' a result above zero means a linked row exists. The fueling table is checked first, so
        ' when both match only its message appears.
        Dim codRequisicao = Funcoes.retornarValorConsulta(Of Integer)($"select CD_REQUISICAO From TBL_PRATICAGEM_MANUTENCAO_ABASTECIMENTO Where CD_REQUISICAO = {Val(txt_Codigo.Text)}", 0, False)
        If codRequisicao > 0 Then
            MsgBox("Não é possível fazer a operação, pois a requisição atual é proveniente de um abastecimento!", MsgBoxStyle.Critical)
            Return True
        End If

        codRequisicao = Funcoes.retornarValorConsulta(Of Integer)($"select CD_REQUISICAO from TBL_PRATICAGEM_MANUTENCAO_ORDEM Where CD_REQUISICAO = {Val(txt_Codigo.Text)}", 0, False)
        If codRequisicao > 0 Then
            MsgBox("Não é possível fazer a operação, pois a requisição atual é proveniente de uma ordem de manutenção!", MsgBoxStyle.Critical)
            Return True
        End If

        Return False
    End Function

#End Region

#Region "COPIAR REGISTRO"

    ''' <summary>
    ''' Copying is allowed only when the user's X_COPIAR_REQUISICAO column is true; any exception,
    ''' such as a failed query, becomes False and denies it.
    ''' </summary>
    Private Function PermitirCopiarRequisicao() As Boolean
        Try
            Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)($"SELECT X_COPIAR_REQUISICAO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Variaveis.Codigo_Usuario}")
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub btnCopiar_Click(sender As Object, e As EventArgs) Handles btnCopiar.Click
        If PermitirCopiarRequisicao() Then
            CopiarRegistro()
        Else
            MsgBox("Usuário Sem Permissão Para Copiar Requisição.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End If
    End Sub

    ''' <summary>
    ''' Duplicates the loaded requisition under a new key. After three guard checks it works out the
    ''' emission date, inserts the header, items and services in one transaction, and then reloads
    ''' the form.
    ''' </summary>
    Private Sub CopiarRegistro()
        Try
            ' lbl_Cod is numeric only when a record is loaded; the source rows are then selected
            ' by Val(txt_Codigo.Text).
            If Not IsNumeric(lbl_Cod.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            ElseIf Not Get_Entidade_Inativa(CInt(txt_Cliente.Text), Me.Name) Then
                Exit Sub
            ElseIf MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The emission date for the copy comes from RetornarDataEmissaoConformePeriodoContabil
            ' on the source requisition and is worked out before the transaction opens; it
            ' replaces the source DT_EMISSAO.
            Dim dataEmissao As Date = New Mivorio.Empresarial.Negocios.Faturamento.LancamentoServico(Of Mivorio.Empresarial.Dominio.Entidades.Requisicoes.Requisicao)(
                Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia,
                CInt(lbl_Cod.Text)).RetornarDataEmissaoConformePeriodoContabil()

            ' If the transaction cannot be started, nothing is inserted.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."

            ' The header copy takes every column from the source row except these: both user
            ' columns get Codigo_Usuario, and DT_EMISSAO gets dataEmissao as yyyyMMdd, which CAST
            ' AS DATE reads the same under any language setting. DT_ATUALIZACAO gets GETDATE(),
            ' CD_STATUS and CD_ORIGEM_DADOS get 1, and X_REQUISICAO_IMPRESSA gets 0.
            Application.DoEvents()

            '--INCLUI CABEÇALHO DA REQUISICAO
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_REQUISICAO " &
                                       "(CD_ENTIDADE, CD_FILIAL, CD_EMPRESA, CD_USUARIO,       CD_USUARIOAT,     DT_EMISSAO,                                           DT_ENTREGA, DS_REQUISITANTE, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS, CD_CENTRO_CUSTO, CD_CEREAIS, CD_STATUS, VL_TOTAL, NR_ITENS, VL_MATERIAIS, VL_SERVICOS, CD_VENDEDOR, CD_ORDEM_PRODUCAO, CD_CONTA_GERENCIAL, VL_DESCONTO_ITEM, CD_ORDEM_SERVICO, CD_FUNCIONARIO, CD_STATUS_SITUACAO, CD_USUARIO_AUTORIZOU, DS_MOTIVO_NAO_AUTORIZACAO, DT_AUTORIZACAO, CD_OBRA, CD_ORIGEM_DADOS, NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO, CD_LANCAMENTO_ORIGEM, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_OPERACAO, CD_PEDIDO, DS_OBS_INTERNA, DT_HORA_LCTO, CD_TABELA_CONTABIL, DS_ORDEM_TRABALHO, DS_NRO_CONTROLE, CD_CONTA_CONTABIL, X_REQUISICAO_IMPRESSA)" _
                                      & "SELECT                         CD_ENTIDADE, CD_FILIAL, CD_EMPRESA, " & Codigo_Usuario & ", " & Codigo_Usuario & ", CAST('" & dataEmissao.ToString("yyyyMMdd") & "' AS DATE), DT_ENTREGA, DS_REQUISITANTE, DT_CADASTRO, GETDATE(),      DS_OBS, CD_CENTRO_CUSTO, CD_CEREAIS, 1,         VL_TOTAL, NR_ITENS, VL_MATERIAIS, VL_SERVICOS, CD_VENDEDOR, CD_ORDEM_PRODUCAO, CD_CONTA_GERENCIAL, VL_DESCONTO_ITEM, CD_ORDEM_SERVICO, CD_FUNCIONARIO, CD_STATUS_SITUACAO, CD_USUARIO_AUTORIZOU, DS_MOTIVO_NAO_AUTORIZACAO, DT_AUTORIZACAO, CD_OBRA, 1,               NR_REGISTRO_BLOQUEADO_EDICAO, CD_USUARIO_EDITANDO_REGISTRO, CD_LANCAMENTO_ORIGEM, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_OPERACAO, CD_PEDIDO, DS_OBS_INTERNA, DT_HORA_LCTO, CD_TABELA_CONTABIL, DS_ORDEM_TRABALHO, DS_NRO_CONTROLE, CD_CONTA_CONTABIL, 0 " _
                                     & "FROM TBL_REQUISICAO " _
                                     & "WHERE CD_REQUISICAO = " & Val(txt_Codigo.Text))

            '--IDENTIFICADOR DA REQUISICAO INCLUIDA
            Codigo_Pesquisado = Busca_Identity("TBL_REQUISICAO")

            '--COPIA ITENS DA REQUISICAO
            ConexaoBd.CnBanco.Execute("INSERT INTO TBL_REQUISICAO_ITENS " &
                                       "(CD_REQUISICAO,       CD_ITEM, CD_MATERIAL, CD_USUARIO,       CD_USUARIOAT,     DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DT_CADASTRO, DT_ATUALIZACAO, CD_LOTE, PR_DESCONTO, VL_DESCONTO, DS_OBS, CD_UNIDADE_CONVERSAO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, DS_OBS_INTERNA, CD_ALMOXARIFADO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, CD_TABELA_CONTABIL, X_VALOR_DESCONTO_DIGITADO, NR_QUANTIDADE_ORIGINAL, NR_QUANTIDADE_DEVOLVIDA)" _
                                      & "SELECT                                                " & Codigo_Pesquisado & ", CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DT_CADASTRO, GETDATE(),      CD_LOTE, PR_DESCONTO, VL_DESCONTO, DS_OBS, CD_UNIDADE_CONVERSAO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, DS_OBS_INTERNA, CD_ALMOXARIFADO, X_PROMOCAO, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO, CD_TABELA_CONTABIL, X_VALOR_DESCONTO_DIGITADO, NR_QUANTIDADE_ORIGINAL, NR_QUANTIDADE_DEVOLVIDA " _
                                     & "FROM dbo.TBL_REQUISICAO_ITENS " _
                                     & "WHERE CD_REQUISICAO = " & Val(txt_Codigo.Text))

            ' Busca_Identity is read right after the header insert, so Codigo_Pesquisado holds the
            ' new key that the item and service copies write into CD_REQUISICAO; both also take
            ' the current user and GETDATE().
            ConexaoBd.CnBanco.Execute("INSERT INTO TBL_REQUISICAO_SERVICOS" &
                                       "(CD_REQUISICAO,       CD_ITEM, CD_SERVICO, CD_USUARIO,       CD_USUARIOAT,     DS_SERVICO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DT_CADASTRO, DT_ATUALIZACAO, HR_FIM, HR_INICIO, DS_OBS, CD_TECNICO)" _
                                      & "SELECT                             " & Codigo_Pesquisado & ", CD_ITEM, CD_SERVICO, " & Codigo_Usuario & ", " & Codigo_Usuario & ", DS_SERVICO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DT_CADASTRO, GETDATE(),      HR_FIM, HR_INICIO, DS_OBS, CD_TECNICO FROM TBL_REQUISICAO_SERVICOS WHERE CD_REQUISICAO = " & Val(txt_Codigo.Text))

            ' Success is reported and Localizar is called only after the commit succeeds, with
            ' Codigo_Pesquisado still holding the new key.
            If Not Transacao_Finalizar(Me) Then Exit Sub

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The rollback has its own empty Try, so an error while cancelling does not replace
            ' the original message passed to Trata_Erros.
            Try
                Call Transacao_Cancelar(Me)
            Catch : End Try

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
