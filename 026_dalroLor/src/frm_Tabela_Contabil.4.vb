Partial Public Class frm_Tabela_Contabil
    Inherits System.Windows.Forms.Form


    Private Sub Localizar()
        Try

            Dim Sql As String
            Dim Tb As ADODB.Recordset

            'Sai fora se não tiver sido informado o Código de Pesquisa.
            If Codigo_Pesquisado = 0 Then Exit Sub

            '   Faz Type Cast.
            Call Type_Cast(Me)

            '   Altera o Status.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            ' Lets the status text paint before the blocking query. Other queued UI events can
            ' also run at this point.
            Application.DoEvents()

            '   Inicia a Barra de Progresso.
            Call Loading_Inicia(False)

            '   Configura e Abre o Recordset.
            Tb = TbTabela
            With Tb
                If .State = 1 Then .Close()

                Sql = "SELECT * FROM DBO.SEL_CONTABIL_TABELA_CONTABIL WHERE (CD_TABELA_CONTABIL = " & Codigo_Pesquisado & ")"

                ' The recordset stays open with a pessimistic lock while the form shows the
                ' record. It is closed by Novo(2) or when the form closes.
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                Sql = String.Empty
            End With

            '   Verifica o Resultado do Select.
            If TbTabela.RecordCount = 0 Then
                ' With Comando 1, Novo neither asks to save nor closes TbTabela. Carrega_Grid then
                ' exits at its numeric check if lbl_Cod holds no code.
                Call Novo(1)

                Call Carrega_Grid()

                Exit Sub
            End If

            ' These indexes must be set before Carrega_Grid runs, because index 1 of
            ' cmb_Multipla_Contabilizacao switches the grid, item lookup and renumbering to the
            ' current company. A DBNull here makes Convert.ToInt32 throw, so the load ends in
            ' Trata_Erros with the rest of the fields unfilled.
            cmb_Multipla_Contabilizacao.SelectedIndex = Convert.ToInt32(Tb.Fields.Item("X_MULTIPLA_CONTABILIZACAO").Value)
            cmb_PermitirUtilizar.SelectedIndex = Convert.ToInt32(Tb.Fields.Item("NR_METODO_USO_MULTIPLA_CONTABILIZACAO").Value)

            '   Campo: Código.
            If IsNumeric(Tb.Fields.Item("CD_TABELA_CONTABIL").Value) Then
                lbl_Cod.Text = Tb.Fields.Item("CD_TABELA_CONTABIL").Value
                txtCodigo.Text = Tb.Fields.Item("CD_TABELA_CONTABIL").Value
            End If

            '   Campo: Tabela Contábil.
            If Not IsDBNull(Tb.Fields.Item("DS_TABELA_CONTABIL").Value) Then txt_Tabela.Text = Tb.Fields.Item("DS_TABELA_CONTABIL").Value

            '   Campo: Dt.Cadastro.
            If IsDate(Tb.Fields.Item("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = Tb.Fields.Item("DT_CADASTRO").Value

            '   Campo: Dt.Atualização.
            If IsDate(Tb.Fields.Item("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = Tb.Fields.Item("DT_ATUALIZACAO").Value

            '   Campo: Empresa
            If Not IsDBNull(Tb.Fields.Item("CD_EMPRESA").Value) Then
                txtEmpresa.Text = Tb.Fields.Item("CD_EMPRESA").Value
                lbl_Empresa.Text = BuscarDescricaoEmpresa(Tb.Fields.Item("CD_EMPRESA").Value)
            End If

            ' CBool throws on DBNull, so this field needs a value for the load to finish.
            cbxContabilizarApenasNaBaixa.SelectedIndex = If(CBool(TbTabela.Fields.Item("X_CONTABILIZAR_APENAS_BAIXA").Value), 1, 0)

            '   Atualiza os Relacionamentos.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

            Application.DoEvents()

            '   Campo: Usuário Inclusão.
            If Not IsDBNull(Tb.Fields.Item("DS_LOGIN").Value) Then lbl_Usuario.Text = Tb.Fields.Item("DS_LOGIN").Value

            '   Campo: Usuário Atualização.
            If Not IsDBNull(Tb.Fields.Item("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = Tb.Fields.Item("DS_LOGINAT").Value

            '   Libera a Referência ao Recordset.
            Tb = Nothing

            '   Obtém o Campo em Foco para Rastrear o Log.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            '   Restaura os Botões e os Controles da Janela.
            Call Controla_Botoes(4)

            '   Carrega os Itens.
            Call Carrega_Grid()

            ' Codigo_Pesquisado is reused here as an item number: setting it to 1 makes
            ' Get_Tabela_Configuracoes show item 1 of the table. This happens only after
            ' Carrega_Grid has filled the grid, so it runs only when the table has items.
            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = 1
                Call Get_Tabela_Configuracoes()
            End If

            '   Altera o Status.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            '   Finaliza a Barra de Progresso.
            Call Loading_Fim(False)
        End Try

    End Sub

    Private Sub Novo(ByVal Comando As Byte)

        Try

            '   Altera o Status.
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

            '   Faz Flush.
            Application.DoEvents()

            ' Only Comando 0 (the button path) honours the disabled New button and offers to save.
            ' A disabled Edit button means a record is being edited.
            If Comando = 0 Then

                If btn_Novo.Enabled = False Then

                    Exit Sub

                Else

                    '   Caso a Regra de Negócios tenha sido Alterada ou um Novo Registro Base já tiver sido Adicionado ...
                    If btn_Editar.Enabled = False Then

                        '   Pergunta ao Usuário se Deseja Salvar o Registro Antes de Cancelar.
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)

                    End If

                End If
            End If

            ' Only Comando 2 closes the table recordset. Other calls leave it open with its lock.
            If Comando = 2 Then

                '   Fecha o Recordset.
                With TbTabela
                    If .State = 1 Then .Close()
                End With

            End If

            '   FAZ Type Cast.
            Call Type_Cast(Me)

            '   Restaura os Botões e os Controles da Janela.
            Call Controla_Botoes(1)

            ' Runs after Controla_Botoes(1), so the settings inputs end up disabled for a new
            ' record whatever that call set.
            Call DesativarBotoesConfiguracoes()

            '   Altera o Status.
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


    Private Sub DesativarBotoesConfiguracoes()
        Dim controles As List(Of Control) = gb_Configuracoes.Controls.OfType(Of Control)().ToList()

        ' Only direct children of the group box are disabled. Labels stay enabled, and controls
        ' nested in inner containers are untouched.
        controles.Where(Function(x) TypeOf x IsNot Label).ToList().ForEach(Sub(x) x.Enabled = False)

    End Sub

    Private Sub Carrega_Grid()

        Try
            ' This check runs before the dataset is cleared, so without a numeric code the grid
            ' keeps whatever rows it had.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Dim NomeProcedure As String = "SEL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO"
            Dim SQL As String = String.Empty

            '   Limpa o Dataset.
            Call Ds_Item.Clear()

            ' In single mode only rows with no company are listed. Multiple mode reads the
            ' _MULTIPLA view for Codigo_Empresa instead.
            SQL = "SELECT * FROM DBO.SEL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO WHERE CD_TABELA_CONTABIL = " & lbl_Cod.Text & " AND CD_EMPRESA IS NULL"

            If cmb_Multipla_Contabilizacao.SelectedIndex = 1 Then
                SQL = "SELECT * FROM DBO.SEL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO_MULTIPLA WHERE CD_TABELA_CONTABIL = " & lbl_Cod.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                NomeProcedure = "SEL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO"
            End If

            '   Altera o Status.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Itens Tabela Contábil."

            '   Faz Flush.
            Application.DoEvents()

            '   Inicia a Barra de Progresso.
            Call Loading_Inicia(False)

            '   Cria o Dataset de Relacionamento.
            Call Set_Data_Pesquisa(SQL, Ds_Item, NomeProcedure, 0)

            '   Atribui os Valores para o Grid.
            Bs_Item.DataSource = Ds_Item
            ' This assumes Set_Data_Pesquisa filled at least one table. If it did not, Tables(0)
            ' throws and the error goes to Trata_Erros.
            Bs_Item.DataMember = Ds_Item.Tables(0).TableName

            '   Vincula o BindingSource ao Navigator.
            Nav_Bar.BindingSource = Bs_Item

            '   Carrega o Grid.
            dgv_Detalhamento.DataSource = Bs_Item

            '   Verifica o Resultado do Select.
            If dgv_Detalhamento.RowCount = 0 Then
                '   Altera o Status.
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            End If

            '   Finaliza a Barra de Progresso.
            Call Loading_Fim(False)


            SQL = String.Empty

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub Get_Tabela_Configuracoes()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            Dim TbConfiguracao As New ADODB.Recordset
            Dim Sql As String
            Dim CondicaoEmpresa As String = String.Empty

            ' Only in multiple mode is the item lookup narrowed to the current company.
            If cmb_Multipla_Contabilizacao.SelectedIndex = 1 Then
                CondicaoEmpresa = " AND CD_EMPRESA = " & Codigo_Empresa
            End If


            '   Configura e abre o recordset.
            With TbConfiguracao
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                '   Monta o SQL.
                Sql = "SELECT * FROM DBO.SEL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO WHERE CD_TABELA_CONTABIL = " & lbl_Cod.Text & "  AND CD_ITEM = " & Codigo_Pesquisado & CondicaoEmpresa

                '   Abre o RecordSet.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbConfiguracao, Sql)

                ' Reset right after the item query so that a later Localizar call with no new
                ' search stops at its zero check, instead of reading the item number as a table
                ' code.
                Codigo_Pesquisado = 0

                Sql = String.Empty

                '   Verifica o Resultado do Select.
                If .RecordCount > 0 Then

                    '   Campo: Item.
                    If IsNumeric(.Fields.Item("CD_ITEM").Value) Then lbl_Item.Text = .Fields("CD_ITEM").Value
                    If IsNumeric(.Fields.Item("CD_ITEM").Value) Then lbl_Item_Cd_Item.Text = .Fields("CD_ITEM").Value
                    ' In multiple mode lbl_Item shows NR_SEQUENCIA, while lbl_Item_Cd_Item still
                    ' holds CD_ITEM.
                    If cmb_Multipla_Contabilizacao.SelectedIndex = 1 Then lbl_Item.Text = .Fields("NR_SEQUENCIA").Value

                    '   Campo: Conta Crédito.
                    If IsNumeric(.Fields.Item("CD_CONTA_CREDITO").Value) Then
                        txt_Conta_Credito.Text = .Fields.Item("CD_CONTA_CREDITO").Value
                    Else
                        txt_Conta_Credito.Text = ""
                    End If

                    If Not IsDBNull(.Fields.Item("DS_CONTA_CREDITO").Value) Then
                        lbl_Conta_Credito.Text = .Fields.Item("DS_CONTA_CREDITO").Value
                    Else
                        lbl_Conta_Credito.Text = ""
                    End If

                    If IsNumeric(.Fields.Item("CD_CONTA_DEBITO").Value) Then
                        txt_Conta_Debito.Text = .Fields.Item("CD_CONTA_DEBITO").Value
                    Else
                        txt_Conta_Debito.Text = ""
                    End If

                    If Not IsDBNull(.Fields.Item("DS_CONTA_DEBITO").Value) Then
                        lbl_Conta_Debito.Text = .Fields.Item("DS_CONTA_DEBITO").Value
                    Else
                        lbl_Conta_Debito.Text = ""
                    End If

                    '   Campo: Histórico Padrão.
                    If IsNumeric(.Fields.Item("CD_HISTORICO_PADRAO").Value) Then
                        txt_Historico.Text = .Fields.Item("CD_HISTORICO_PADRAO").Value
                    Else
                        txt_Historico.Text = ""
                    End If

                    If Not IsDBNull(.Fields.Item("DS_HISTORICO_PADRAO").Value) Then
                        lbl_Historico.Text = .Fields.Item("DS_HISTORICO_PADRAO").Value
                    Else
                        lbl_Historico.Text = ""
                    End If

                    '   Campo: Origem Crédito.
                    If IsNumeric(.Fields.Item("CD_ORIGEM_CREDITO").Value) Then cmb_Origem_Credito.SelectedIndex = .Fields.Item("CD_ORIGEM_CREDITO").Value

                    '   Campo: Origem Débito.
                    If IsNumeric(.Fields.Item("CD_ORIGEM_DEBITO").Value) Then cmb_Origem_Debito.SelectedIndex = .Fields.Item("CD_ORIGEM_DEBITO").Value

                    '   Campo: Regra Contábil
                    If Not IsDBNull(.Fields.Item("DS_REGRA").Value) Then
                        txt_Regra_Contabil.Text = .Fields.Item("DS_REGRA").Value
                    Else
                        txt_Regra_Contabil.Text = ""
                    End If

                End If

                '   Fecha o Recordset.
                .Close()
            End With

            TbConfiguracao = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub Atualiza_Item()

        Try
            Dim Sql As String
            Dim strClausulaEmpresa As String = IIf(cmb_Multipla_Contabilizacao.SelectedIndex = 1, " AND CD_EMPRESA = " & Codigo_Empresa, "")

            '   Abre um novo Recordset.
            Dim Tb As New ADODB.Recordset

            '   Configura e abre o recordset.
            With Tb
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT * FROM DBO.TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO WHERE (CD_TABELA_CONTABIL = " & lbl_Cod.Text & strClausulaEmpresa & ") ORDER BY CD_ITEM"

                '   Abre o RecordSet.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)

                Sql = String.Empty

                '   Verifica o Resultado do Select.
                If .RecordCount > 0 Then
                    ' Items are renumbered from 1 in the order the rows come back. For example,
                    ' items 2, 5 and 9 become 1, 2 and 3.
                    Dim Seq As Integer = 1

                    .MoveFirst()

                    ' The client-side cursor holds a copy of the rows, so the UPDATEs run through
                    ' CnBanco do not change the rows being walked.
                    Do While Not .EOF
                        ' Each row is matched by table, item and company.
                        CnBanco.Execute("UPDATE DBO.TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO SET CD_ITEM = " & Seq & " WHERE (CD_TABELA_CONTABIL = " & lbl_Cod.Text & ") AND (CD_ITEM = " & Tb.Fields.Item("CD_ITEM").Value & ") AND CD_EMPRESA " & IIf(cmb_Multipla_Contabilizacao.SelectedIndex = 1, "= " & Codigo_Empresa, "IS NULL"))

                        Seq += 1

                        .MoveNext()
                    Loop
                End If

                '   Fecha o Recordset.
                .Close()
            End With

            Tb = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alinha_Header()

        Try

            '   Alinha o Cabeçalho do Grid ao Centro.
            dgv_Detalhamento.Columns("CD_TABELA_CONTABIL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_CONTA_CREDITO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_ORIGEM_CREDITO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_CONTA_DEBITO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_ORIGEM_DEBITO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_HISTORICO_PADRAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Turned off so that binding the SELECT * result adds no columns beyond the ones
            ' designed on the grid. The lines above need those column names to exist.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "Form Events"

    Private Sub frm_Tabela_Contabil_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            '   Fecha o Recordset da Tabela.
            With TbTabela
                If .State = 1 Then .Close()
            End With

            TbTabela = Nothing

            '   Fecha o Recordset de Permissões.
            With TbPermissoes
                If .State = 1 Then .Close()
            End With

            TbPermissoes = Nothing

            '   Libera o Form das Variáveis de Memória.
            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Tabela_Contabil_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            '   Verifica se o Usuário tem Acesso a Alteração.
            If TbPermissoes.Fields.Item("X_Alterar").Value = True Then

                '   Se o Botão Editar estiver Desabilitado, Pergunta se Salva.
                If btn_Editar.Enabled = False Then

                    '   Pergunta ao Usuário se Deseja Salvar as Alterações.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        ' DefaultButton3 makes Cancel the default, so pressing Enter neither saves
                        ' nor discards.
                        Case MsgBoxResult.Cancel

                            '   Sinaliza para Cancelar o Fechamento.
                            e.Cancel = True

                            '   Sai da Rotina.
                            Exit Sub

                        Case MsgBoxResult.Yes

                            '   Grava o Registro.
                            Call Gravar(0)

                        Case MsgBoxResult.No

                            '   Limpa as Mensagens de Obrigatoriedade.
                            frm_Principal.ErrorProvider.Clear()

                            '   Descarrega o Form, caso seja chamado pela Tela Principal do Sistema.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()

                    End Select

                End If

                '   Verifica se Existe Alguma Mensagem de Alerta de Obrigatoriedade.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
