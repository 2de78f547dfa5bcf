' Saves, loads, starts and formats an entity's capital quota operation on this form, writing to
' TBL_ENTIDADES_COTA_CAPITAL and reading back through SEL_ENTIDADES_COTA_CAPITAL. Gravar validates
' the fields and refuses an edit whose linked title already has settlements. It then writes the
' row through an ADO recordset, calls the receivable or payable routine chosen by the operation
' combo, and reloads the record through Localizar. Throughout, a numeric lbl_ID means the record
' already exists (edit) and any other text means a new row (insert). Localizar reads the id in
' Variaveis.Codigo_Pesquisado and then clears it, so the id must be set before every call.
Imports System.Text
Imports ADODB
Imports dalroLor.Funcoes
Partial Public Class frm_Entidades_Cota_Capital
    Inherits System.Windows.Forms.Form

#Region " Rotinas para Gravar Dados "
    Private Sub Gravar(ByVal Comando As Byte)
        Dim Tb As New Recordset
        Try
            ' Saving only proceeds while btn_Salvar is enabled; Novo checks that same flag after
            ' calling Gravar to decide whether the save went through.
            If Not btn_Salvar.Enabled Then Exit Sub
            '' Força Atualização Campos
            SendKeys.Send("{TAB}")
            '' Formata Campos
            Formata_Campos()
            ' DoEvents lets the status bar repaint before the validation checks start.
            st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            '' Verifica se o Número de Cota é valido
            If Not IsNumeric(txt_Quantidade_Cota.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Quantidade_Cota, "Quantidade da Cota é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            '' Verifica se o Valor da Cota é valido
            If Not IsNumeric(txt_Valor_Cota.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Valor_Cota, "Valor da Cota é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            '' Verifica se a Carteira é valida
            If Not IsNumeric(txt_Carteira.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Carteira da Cota é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            '' Verifica se a Forma de Pagamento é valida
            If Not IsNumeric(txt_FrPagto.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Forma de Pagamento da Cota é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            '' Verifica se a Data de Operação é Válida
            If Not IsDate(txt_DataOperacao.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_DataOperacao, "A Data da Operação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            '' Verifica se Tem ErrorProvider Ativo. 
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Style 48 is the exclamation icon; each failed check above only flags its
                ' control, so every invalid field is marked before the user is told.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '' Não Permite Alterar Registros com Baixas Realizadas
            Dim CodLanc As Integer
            ' Only an existing record is checked: the title code is looked up from the quota id
            ' and the operation index, and then tested for settlements.
            If IsNumeric(lbl_ID.Text) Then
                CodLanc = 0
                CodLanc = Get_Titulo_APagar_AReceber(CInt(lbl_ID.Text), cmb_Tipo_Operação.SelectedIndex)
                If Get_Baixa_Titulos_APagar_AReceber(CodLanc, cmb_Tipo_Operação.SelectedIndex) Then
                    MsgBox("Impossível Gravar Dados! O Lançamento Atual Possui Baixas.", 48, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            '' Inicia Gravação dos Dados
            st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            '' Limpa O Conteudo da Mensagem...
            Procedures.Loading_Inicia(False)
            ' The same builder is reused for both branches and cleared once the recordset is open.
            Dim Sql As New StringBuilder
            With Tb
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor keeps the row in memory so the new CD_ID can be read back
                ' after Update; ADO gives client cursors a static type even when dynamic is
                ' requested.
                .CursorLocation = CursorLocationEnum.adUseClient
                '' Carrega Dados Conexão
                Sql.Append("SELECT CD_ID, CD_USUARIO, CD_USUARIOAT, NR_QUANTIDADE_COTA, VL_COTA, CD_ENTIDADE, DT_OPERACAO, NR_OPERACAO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS FROM DBO.TBL_ENTIDADES_COTA_CAPITAL ")
                ' On insert, filtering on CD_ID = 0 opens the table's column layout, which AddNew
                ' needs, without loading the existing rows.
                If Not IsNumeric(lbl_ID.Text) Then
                    Sql.Append(" WHERE (CD_ID = 0)")
                Else
                    ' lbl_ID.Text is placed straight into the SQL here; the IsNumeric test above
                    ' is the only check on it.
                    Sql.Append(String.Format(" WHERE (CD_ID = {0})", lbl_ID.Text))
                End If
                ' A State of 1 is adStateOpen; closing first lets the recordset be reopened with
                ' the new source.
                If .State = 1 Then .Close()
                .Open(Sql.ToString, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Sql.Clear()
                '' Grava Dados no Banco
                If Not IsNumeric(lbl_ID.Text) Then .AddNew()
                '' Grava No Banco de Dados
                If Not IsNumeric(lbl_ID.Text) Then .Fields("CD_USUARIO").Value = Codigo_Usuario
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' CDbl parses the text produced by Formata_Campos, e.g. "1,234.50" becomes 1234.5
                ' under a culture that uses the comma as its group separator.
                .Fields("NR_QUANTIDADE_COTA").Value = CDbl(txt_Quantidade_Cota.Text)
                .Fields("VL_COTA").Value = CDbl(txt_Valor_Cota.Text)
                .Fields("CD_ENTIDADE").Value = Cod_Entidade
                ' The date is assigned as text, so the provider does the conversion.
                .Fields("DT_OPERACAO").Value = txt_DataOperacao.Text
                ' The combo index is stored as is: 0 leads to the receivable branch below and 1 to
                ' the payable branch.
                .Fields("NR_OPERACAO").Value = cmb_Tipo_Operação.SelectedIndex
                .Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("DS_OBS").Value = txt_OBS.Text
                '' Atualiza
                .Update()
            End With
            '' Pega a Última Chave Inserida, o Identifica da Condição de Pagamento Inserida
            If Not IsNumeric(lbl_ID.Text) Then
                ' After Update, the client cursor holds the inserted row, so its generated CD_ID
                ' can be read here.
                CD_ID_Cota = Tb.Fields("CD_ID").Value
            Else
                ' Only on an edit are the receivable/payable codes refreshed from the database;
                ' the string id is converted implicitly.
                CD_ID_Cota = lbl_ID.Text
                '' Obtem Codigo Lançamento AR e AP
                If cmb_Tipo_Operação.SelectedIndex = 0 Then
                    Codigo_Lancamento_CR = Get_Titulo_APagar_AReceber(CD_ID_Cota, cmb_Tipo_Operação.SelectedIndex)
                ElseIf cmb_Tipo_Operação.SelectedIndex = 1 Then
                    Codigo_Lancamento_CP = Get_Titulo_APagar_AReceber(CD_ID_Cota, cmb_Tipo_Operação.SelectedIndex)
                End If
            End If
            '' Recupera Quantidade de Parcelas da Pela Forma de Pagamento
            qtdParcelasForma = retornarValorConsulta(Of Integer)($"SELECT COUNT(*) FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE CD_FORMA_PAGAMENTO = {txt_FrPagto.Text}", 1, False)
            '' Gera Titulo Financeiro Conforme o Tipo de Lançamento, Contas a Receber / Contas a Pagar
            If cmb_Tipo_Operação.SelectedIndex = 0 Then
                ' qtdParcelasForma, counted just above from the payment form's day rows, is
                ' already set when either routine is called.
                Gera_Contas_AReceber()
            ElseIf cmb_Tipo_Operação.SelectedIndex = 1 Then
                Gera_Contas_APagar()
            End If
            '' Caso Seja Inclusão, Recarrega Controles dos Relacionamentos com o Maior Codigo Cadastrado
            If Not IsNumeric(lbl_ID.Text) Then
                ' Putting the new id in the label makes later saves take the edit path instead of
                ' inserting again.
                lbl_ID.Text = Tb.Fields("CD_ID").Value
                Variaveis.Codigo_Pesquisado = lbl_ID.Text
                ' Localizar clears Codigo_Pesquisado after its query, so the id is set immediately
                ' before each call.
                Localizar()
            Else
                Variaveis.Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            End If
            '' Caso Seja Inclusão Recarrega Tecla de Inclusão para Grid
            If Variaveis.X_Novo_Registro_Item Then
                ' When the new-item flag is set, the key configured in Variaveis.Cd_Novo is sent
                ' again so the grid starts a new item.
                SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
            End If
            '' Formata Campos
            Formata_Campos()
            '' Mostra a Mensagem
            st_Status.Text = "Gravação Concluída com Sucesso."
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Pending changes are cancelled only when the recordset is open and on a record;
            ' otherwise CancelUpdate itself would raise.
            If Tb.State = 1 AndAlso Not Tb.BOF AndAlso Not Tb.EOF Then Tb.CancelUpdate()
            ' The error text carries the method name so the handler can tell which routine failed.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Finally also runs on the Exit Sub paths inside Try, so the local recordset is
            ' released on every exit.
            Fechar_Recordset(Tb)
        End Try
    End Sub
#End Region

#Region " Rotinas para Localizar "
    ''' <summary>
    ''' Fills the controls from the view row whose id is in Variaveis.Codigo_Pesquisado, leaving
    ''' TbCota_Capital open for the form's later use.
    ''' </summary>
    Private Sub Localizar()
        Try
            '' Caso Codigo Pesquisado Seja Zero, Sai...
            If Variaveis.Codigo_Pesquisado = 0 Then Exit Sub
            '' Converte Componetes
            Type_Cast(Me)
            st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            '' Limpa O Conteudo da Mensagem...
            Procedures.Loading_Inicia(False)
            Dim Sql As String
            ' TbCota_Capital is form-level and remains open after loading; Novo with Comando 2 is
            ' where it gets closed.
            With TbCota_Capital
                If .State = 1 Then .Close()
                Sql = "SELECT CD_LANCAMENTO_CR, CD_LANCAMENTO_CP, CD_ENTIDADE, CD_ID, CD_CARTEIRA, CD_FORMA_PAGAMENTO, NR_QUANTIDADE_COTA, VL_COTA, " & _
                      " DS_OBS, NR_OPERACAO, DT_OPERACAO, DT_CADASTRO, DT_ATUALIZACAO, DS_LOGIN, DS_LOGINAT, DS_CARTEIRA, DS_FORMA_PAGAMENTO, DS_ENTIDADE, NR_CPFCNPJ_ENTIDADE, NR_IE_ENTIDADE " & _
                      "FROM DBO.SEL_ENTIDADES_COTA_CAPITAL " & _
                      "WHERE (CD_ID = " & Variaveis.Codigo_Pesquisado & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Clearing the id right after the query means a repeated call without a new id
                ' exits at the zero check.
                Variaveis.Codigo_Pesquisado = Nothing
                Sql = ""
                '' Carrega Dados Controles na Tela
                If .RecordCount <= 0 Then
                    ' When no row matches, the buttons are reset and the controls keep whatever
                    ' they showed before.
                    Controla_Botoes(4)
                    '' Limpa O Conteudo da Mensagem...
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If
            End With
            '' Cabeçarlho
            If IsNumeric(TbCota_Capital.Fields("CD_ID").Value) Then lbl_ID.Text = TbCota_Capital.Fields("CD_ID").Value
            If IsNumeric(TbCota_Capital.Fields("NR_QUANTIDADE_COTA").Value) Then txt_Quantidade_Cota.Text = TbCota_Capital.Fields("NR_QUANTIDADE_COTA").Value
            If IsNumeric(TbCota_Capital.Fields("VL_COTA").Value) Then txt_Valor_Cota.Text = TbCota_Capital.Fields("VL_COTA").Value
            If IsNumeric(TbCota_Capital.Fields("CD_ENTIDADE").Value) Then lbl_Cod_Entidade.Text = TbCota_Capital.Fields("CD_ENTIDADE").Value
            If IsNumeric(TbCota_Capital.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = TbCota_Capital.Fields("CD_CARTEIRA").Value
            If IsNumeric(TbCota_Capital.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = TbCota_Capital.Fields("CD_FORMA_PAGAMENTO").Value
            If Not IsDBNull(TbCota_Capital.Fields("DS_OBS").Value) Then txt_OBS.Text = TbCota_Capital.Fields("DS_OBS").Value
            ' NR_OPERACAO is assigned without a guard; a NULL or out-of-range value raises and
            ' goes to the Catch.
            cmb_Tipo_Operação.SelectedIndex = TbCota_Capital.Fields("NR_OPERACAO").Value
            If IsDate(TbCota_Capital.Fields("DT_OPERACAO").Value) Then txt_DataOperacao.Text = TbCota_Capital.Fields("DT_OPERACAO").Value
            If IsDate(TbCota_Capital.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbCota_Capital.Fields("DT_CADASTRO").Value
            If IsDate(TbCota_Capital.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbCota_Capital.Fields("DT_ATUALIZACAO").Value
            ' These codes feed the receivable/payable lookups used when the record is saved again.
            If IsNumeric(TbCota_Capital.Fields("CD_LANCAMENTO_CR").Value) Then Codigo_Lancamento_CR = TbCota_Capital.Fields("CD_LANCAMENTO_CR").Value
            If IsNumeric(TbCota_Capital.Fields("CD_LANCAMENTO_CP").Value) Then Codigo_Lancamento_CP = TbCota_Capital.Fields("CD_LANCAMENTO_CP").Value
            '' Atualiza relacionamentos
            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()
            '' Usuario
            If Not IsDBNull(TbCota_Capital.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbCota_Capital.Fields("DS_LOGIN").Value
            '' Usuario Atualização
            If Not IsDBNull(TbCota_Capital.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbCota_Capital.Fields("DS_LOGINAT").Value
            '' Carteira Descrição 
            If Not IsDBNull(TbCota_Capital.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = TbCota_Capital.Fields("DS_CARTEIRA").Value
            '' Forma de Pagamento
            If Not IsDBNull(TbCota_Capital.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = TbCota_Capital.Fields("DS_FORMA_PAGAMENTO").Value
            ''Entidade
            If Not IsDBNull(TbCota_Capital.Fields("DS_ENTIDADE").Value) Then
                ' The entity label joins the name with its CNPJ and state registration numbers.
                lbl_Entidade.Text = TbCota_Capital.Fields("DS_ENTIDADE").Value & "  CNPJ: " & TbCota_Capital.Fields("NR_CPFCNPJ_ENTIDADE").Value & "  INSC. ESTADUAL: " & TbCota_Capital.Fields("NR_IE_ENTIDADE").Value
            End If
            '' Carrega Contra Gestor
            Carrega_Grid_Itens()
            '' Botões de Controle
            Controla_Botoes(4)
            ' The loaded numbers are reformatted so they match what Gravar expects to parse.
            Formata_Campos()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Rotinas para Nova Inclusão "
    ''' <summary>
    ''' Comando 0 is the user-initiated path, which checks the button and offers to save first;
    ''' Comando 2 also closes the loaded recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                '' Verifica se Campo está Habilitado
                If Not btn_Novo.Enabled Then Exit Sub
                '' Salva o Registro
                If Not btn_Editar.Enabled Then
                    ' The save prompt appears only while btn_Editar is disabled.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton1, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        '' Rotina para Gravar Dados
                        Gravar(0)
                        ' If btn_Salvar is still enabled after Gravar, the save is taken as not
                        ' completed and the new record is not started.
                        If btn_Salvar.Enabled Then Exit Sub
                    End If
                End If
            End If
            '' Desativa Controle ADO
            If Comando = 2 Then
                ' Closing the form-level recordset detaches it from the previously loaded row.
                If TbCota_Capital.State = 1 Then TbCota_Capital.Close()
            End If
            '' Converte Componetes
            Type_Cast(Me)
            '' Formata Campos
            Formata_Campos()
            '' Função para Controle dos Botões
            Controla_Botoes(1)
            '' Busca Data / Hora do Servidor
            If Not IsDate(txt_DataOperacao.Text) Then txt_DataOperacao.Text = Busca_DataHora_Servidor(1)
            '' Seta Objetivo Principal... Quantidade
            txt_Quantidade_Cota.Focus()
            ' The operation date falls back to the server's date/time when the field does not
            ' already hold a valid date.
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Rotinas para Formatar Campos "
    ''' <summary>
    ''' Runs both before validation and after loading, normalising the numeric fields into a display
    ''' format that CDbl can parse back.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            '' Cabeçalho
            If Not IsNumeric(txt_Quantidade_Cota.Text) Then txt_Quantidade_Cota.Text = 0
            If Not IsNumeric(txt_Valor_Cota.Text) Then txt_Valor_Cota.Text = 0
            If Not IsNumeric(lbl_VlSaldo_Total.Text) Then lbl_VlSaldo_Total.Text = 0
            '' Formata Campos
            lbl_VlSaldo_Total.Text = Format(CDbl(lbl_VlSaldo_Total.Text), "#,###0.00")
            txt_Quantidade_Cota.Text = Format(txt_Quantidade_Cota.Text, "Standard")
            ' The value is converted to Double before formatting, so text such as "12.3" becomes
            ' "12.30".
            txt_Valor_Cota.Text = Format(CDbl(txt_Valor_Cota.Text), "#,##0.00")
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Formatting errors are reported without stopping the caller, which continues with the
            ' text as it was left.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
