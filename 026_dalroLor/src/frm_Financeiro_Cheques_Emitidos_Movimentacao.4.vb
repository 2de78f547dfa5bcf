' Maintains the movement items of one issued-cheque launch, whose header values are read from
' frm_Financeiro_Cheques_Emitidos. Saving validates the fields, writes one row through the shared
' recordset TbSolicitacaoItens, then reloads that row from the view
' SEL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO, which also carries the user and account
' descriptions. Loading is driven by Codigo_Pesquisado, which holds the item number to fetch and
' is reset to 0 after each fetch. After a save or load, the item count and grid are refreshed from
' the database. Renumbering rewrites CD_ITEM so the launch's items run 1, 2, 3 and so on.
Imports ADODB
Imports ADODB.ObjectStateEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Imports ADODB.CursorLocationEnum
Imports MRG.Controls.UI

Partial Public Class frm_Financeiro_Cheques_Emitidos_Movimentacao
    Inherits System.Windows.Forms.Form

    ' The file imports enum types, which bring Enum.Format into scope; this keeps Format bound to Strings.Format.
    Private Shared Function Format(Expression As Object, Optional Style As String = "") As String
        Return Strings.Format(Expression, Style)
    End Function

#Region "Botões"

#Region "Gravar"

    ''' <summary>
    ''' Saves the item on screen. A non-numeric lbl_ID means a new row is added. Otherwise the row
    ''' that Localizar left open in TbSolicitacaoItens is edited in place.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try
            'Status do Botão Salvar 
            If Not btn_Salvar.Enabled Then Exit Sub

            'Força a Saida do Controle Que está com Foco
            SendKeys.Send("{TAB}")

            ' Formats the totals before validation so the checks and error markers run against
            ' normalized text.
            Formata_Campos()

            'Verifica Campos Obrigatórios
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

            ' Lets the status text repaint before the slower work that follows.
            System.Windows.Forms.Application.DoEvents()

            'SE NÃO TIVER NADA
            If Not IsNumeric(txt_Conta_Corrente.Text) Then
                ' The three checks only mark controls through Provider_Erro and do not stop at the
                ' first problem. Verifica_ErrorProvider below then sees every marked field at
                ' once, so the user is shown all missing fields together.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Conta_Corrente_Saida.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Saida, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtLancamento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'Se Existirem Campos com o Formato Inválido ou NULL
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)

                ' Focus is moved to a control that has an error, and the method leaves before
                ' anything is written.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            'Verifica Periodo
            If Nr_Metodo_Periodo_Contabil = 0 Then
                ' With method 0 the period check uses the header's emission date, which
                ' Carrega_Dados_Cabecalho fills. Any other method uses the launch date typed on
                ' this form. A True result from the check cancels the save.
                If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, Codigo_Filial, ed_DtEmissao.Text) Then Exit Sub
            Else
                If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, Codigo_Filial, txt_DtLancamento.Text) Then Exit Sub
            End If

            ' Formats again so the value written matches what the user sees after validation.
            Formata_Campos()

            'Inicia Gravação
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."

            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia()

            Dim Sql As String

            With TbSolicitacaoItens

                ' The recordset is opened here only when it is closed, for example after Novo(2).
                ' The filter CD_LANCAMENTO = 0 is used only to get an empty, updatable recordset
                ' for AddNew. When Localizar already opened it, it stays positioned on the loaded
                ' item, and the assignments below update that row.
                If .State = adStateClosed Then
                    'Abre Recordset
                    Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO WHERE (CD_LANCAMENTO = 0)"

                    .Open(Sql, , adOpenDynamic, adLockPessimistic)

                    Sql = String.Empty
                End If

                ' Only new rows get the creating user and a fresh item number from Busca_MaxItem,
                ' scoped to the header's launch code. Existing rows keep both.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    'Busca MAX Item da Solicitação
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO", "CD_LANCAMENTO = " & Val(frm_Financeiro_Cheques_Emitidos.lbl_Cod.Text))
                End If

                ' ed_Lancamento is copied from the header form by Carrega_Dados_Cabecalho, so the
                ' item is always tied to the launch open there.
                .Fields("CD_LANCAMENTO").Value = ed_Lancamento.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_CONTA_CORRENTE_ENTRADA").Value = txt_Conta_Corrente.Text
                .Fields("CD_CONTA_CORRENTE_SAIDA").Value = txt_Conta_Corrente_Saida.Text
                ' Optional codes are stored as NULL when the text is not numeric. For example, a
                ' blank history box gives CD_HISTORICO = NULL rather than 0.
                If IsNumeric(txt_Historico.Text) Then .Fields("CD_HISTORICO").Value = txt_Historico.Text Else .Fields("CD_HISTORICO").Value = DBNull.Value
                If IsNumeric(txt_Linha.Text) Then .Fields("CD_LINHA").Value = txt_Linha.Text Else .Fields("CD_LINHA").Value = DBNull.Value

                'Informações da Observação
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                ' Stores the combo's position, not its text. Localizar reads it back into
                ' SelectedIndex, so the order of the combo items defines what each stored number
                ' means.
                .Fields("X_BAIXAR").Value = cmb_Baixado.SelectedIndex

                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text
                ' The update timestamp comes from Busca_DataHora_Servidor, not from the local
                ' clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Commits the AddNew or the edit. If it fails, control goes to the Catch, which
                ' cancels the pending change.
                .Update()
            End With

            'Mensagem
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, lbl_ID receives the table's identity value. Both branches then
            ' reload the item by number, so the recordset is reopened on the view and the
            ' description labels are filled.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO")

                Codigo_Pesquisado = ed_Item.Text

                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text

                Localizar()
            End If

            'Atualiza Total de Itens
            Carrega_Totais_Itens()

            ' When X_Novo_Registro_Item is set, the save is followed by a simulated press of the
            ' "new" key, so the user can enter the next item right away.
            If X_Novo_Registro_Item Then SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Discards a half-done AddNew or edit so that a later save does not reuse it.
            If TbSolicitacaoItens.State = adStateOpen Then TbSolicitacaoItens.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Localizar"

    ''' <summary>
    ''' Loads item Codigo_Pesquisado of the launch shown on the header form. A value of 0 means
    ''' there is nothing to fetch.
    ''' </summary>
    Private Sub Localizar()
        Try
            'Se Código Não Foi Informado
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia()

            Dim Sql As String

            With TbSolicitacaoItens
                If .State = adStateOpen Then .Close()

                'Carrega Dados do Item
                Sql = "SELECT * FROM DBO.SEL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO WHERE (CD_LANCAMENTO = " & Val(frm_Financeiro_Cheques_Emitidos.lbl_Cod.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"

                ' The recordset is opened updatable over the view because Gravar later writes
                ' through this same open recordset.
                .Open(Sql, , adOpenDynamic, adLockPessimistic)

                ' Reset straight away, so a repeated call does nothing until a caller sets a new
                ' item number.
                Codigo_Pesquisado = 0

                Sql = String.Empty

                ' When no row matches, the fields keep their previous contents, and only the
                ' buttons are reset.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)

                    Loading_Fim()

                    Exit Sub
                End If

                ' Each value is copied only when it is numeric, a date or non-null. A NULL column
                ' therefore leaves any text already in the control.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_CONTA_CORRENTE_ENTRADA").Value) Then txt_Conta_Corrente.Text = .Fields("CD_CONTA_CORRENTE_ENTRADA").Value
                If IsNumeric(.Fields("CD_CONTA_CORRENTE_SAIDA").Value) Then txt_Conta_Corrente_Saida.Text = .Fields("CD_CONTA_CORRENTE_SAIDA").Value
                If IsNumeric(.Fields("CD_HISTORICO").Value) Then txt_Historico.Text = .Fields("CD_HISTORICO").Value
                If IsNumeric(.Fields("CD_LINHA").Value) Then txt_Linha.Text = .Fields("CD_LINHA").Value

                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_LANCAMENTO").Value) Then txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                ' A NULL X_BAIXAR cannot be converted and falls through to the Catch.
                cmb_Baixado.SelectedIndex = Convert.ToInt32(.Fields("X_BAIXAR").Value)

                'Carrega Relacionamentos
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_ENTRADA").Value) Then lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE_ENTRADA").Value
                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE_SAIDA").Value) Then lbl_Conta_Corrente_Saida.Text = .Fields("DS_CONTA_CORRENTE_SAIDA").Value
                If Not IsDBNull(.Fields("DS_LINHA").Value) Then lbl_Linha.Text = .Fields("DS_LINHA").Value
                If Not IsDBNull(.Fields("DS_HISTORICO").Value) Then lbl_Historico.Text = .Fields("DS_HISTORICO").Value

            End With

            'Carrega Dados Padrão do Cabeçalho
            Carrega_Dados_Cabecalho()

            'Carrega Totais dos Itens
            Carrega_Totais_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Novo"

    ''' <summary>
    ''' Comando 0 is the user's "new" action. It does nothing while btn_Novo is disabled, and it
    ''' offers to save first when btn_Editar is disabled. Comando 2 closes TbSolicitacaoItens, so
    ''' the next Gravar opens an empty recordset and inserts. Other values skip both branches.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."

            System.Windows.Forms.Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub

                'Se não Tiver Editando
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                'Caso já Exista TB Abre Vazia
                If TbSolicitacaoItens.State = adStateOpen Then TbSolicitacaoItens.Close()
            End If

            Type_Cast(Me)

            Formata_Campos()

            Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#End Region

#Region "Carrega Dados do Cabeçalho"
    ''' <summary>
    ''' Copies the launch code, document number, entity and user from the header form. These supply
    ''' the launch code used by every query here and the emission date used by the period check.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."

            System.Windows.Forms.Application.DoEvents()

            'Cabeçalho 
            ed_Lancamento.Text = frm_Financeiro_Cheques_Emitidos.lbl_cod.Text
            ed_NrDocumento.Text = frm_Financeiro_Cheques_Emitidos.txt_Documento.Text
            lbl_Entidade.Text = frm_Financeiro_Cheques_Emitidos.txt_Entidade.Text
            If IsDate(frm_Financeiro_Cheques_Emitidos.lbl_DtCadastro.Text) Then
                ' A valid header date is reduced to day/month/year without its time. When the date
                ' is missing or invalid, the server date is used instead.
                ed_DtEmissao.Text = Format(CType(frm_Financeiro_Cheques_Emitidos.lbl_DtCadastro.Text, Date), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If
            ed_Usuario.Text = frm_Financeiro_Cheques_Emitidos.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Carrega Total dos Itens"
    ''' <summary>
    ''' Refreshes the item count for the launch, then reloads the grid and reformats the totals.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Dim Sql As String

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."

            System.Windows.Forms.Application.DoEvents()

            ' The count query is built and opened only while the recordset has no source. Later
            ' calls only Requery it, so its filter keeps the launch code from the first call.
            If TbSolicitacao_Total.Source = "" Then
                With TbSolicitacao_Total
                    If .State = adStateOpen Then .Close()

                    'Carrega Dados 
                    Sql = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE " &
                          "FROM DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO " &
                          "WHERE (CD_LANCAMENTO = " & Val(ed_Lancamento.Text) & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , TbSolicitacao_Total, Sql)

                    Sql = String.Empty
                End With
            End If

            With TbSolicitacao_Total

                .Requery()

                ' COUNT(*) always returns one row, so this field exists even when the launch has
                ' no items.
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
            End With

            'Atualiza GRID
            Carrega_Grid_Itens()

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Formata Campos"

    ''' <summary>
    ''' Normalizes the totals. A non-numeric product total becomes 0, and the item count is shown
    ''' with the "Standard" named format.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."

            System.Windows.Forms.Application.DoEvents()

            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then ed_TotalVl_Produtos.Text = 0

            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Carrega Grid Itens"

    ''' <summary>
    ''' Builds a new DataSet on each call and binds it through a BindingSource, replacing the
    ''' previous grid contents with the launch's items in CD_ITEM order.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim ds As New DataSet
            Dim bs As New BindingSource
            Dim Sql As String

            Sql = "SELECT * FROM DBO.SEL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO WHERE (CD_LANCAMENTO = " & Val(ed_Lancamento.Text) & ") ORDER BY CD_ITEM"

            'Pesquisa Itens da Solicitação
            st_Status.Text = "Aguarde... Pesquisando Itens."

            System.Windows.Forms.Application.DoEvents()

            Loading_Inicia()

            'Carrega Grid 
            Set_Data_Pesquisa(Sql, ds, "SEL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO")

            'Define DataSource 
            bs.DataSource = ds

            bs.DataMember = ds.Tables("SEL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO").TableName

            'Define DataGridView
            dgv_Detalhamento.DataSource = bs

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' A Linha_Atual of 0 keeps the grid's default selection. Any other value moves the
                ' selection from the first row to that row.
                If Linha_Atual > 0 Then
                    'Desmarca Primeira Linha
                    dgv_Detalhamento.Rows(0).Selected = False

                    'Marca Linha Atual
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Loading_Fim()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Atualiza Item"

    ''' <summary>
    ''' Renumbers the launch's items from 1 in their current CD_ITEM order. For example, items 1, 3
    ''' and 4 become 1, 2 and 3. Each new number is no larger than the old one, and lower items are
    ''' already renumbered, so no update collides with an existing number.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim Rst As New Recordset
            Dim Sql As String

            With Rst
                .ActiveConnection = CnBanco
                ' A client-side cursor holds its own copy of the rows, so the UPDATE statements
                ' sent through CnBanco during the loop do not change the values being read.
                .CursorLocation = adUseClient

                Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO WHERE (CD_LANCAMENTO = " & Val(ed_Lancamento.Text) & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, , Rst, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then
                    Dim Cont_Item As Integer = 1

                    .MoveFirst()

                    Do While Not .EOF
                        'Atualiza Código do Item
                        CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_EMITIDOS_MOVIMENTACAO SET CD_ITEM = " & Cont_Item & " WHERE (CD_LANCAMENTO = " & Val(ed_Lancamento.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        Cont_Item = Cont_Item + 1

                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            Rst = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Alinhamento do Header"

    ''' <summary>
    ''' Sets header alignment for the first four grid columns, so the grid must have at least four
    ''' columns. Turning off AutoGenerateColumns keeps the designer's columns when
    ''' Carrega_Grid_Itens rebinds, instead of adding one column per view field.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            'Alinha Texto do Header do Grid
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight

            'Força a não Criação de Colunas Automaticamente
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
