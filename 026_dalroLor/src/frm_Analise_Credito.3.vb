' Saves and reloads one entity's credit analysis record through the ADODB recordset
' TbAnalise_Credito, and fills the form's detail grids from queries keyed on the entity code.
' Gravar writes the edited controls into the recordset, adding a row when the server has none for
' Cod_Entidade, logs a limit history row when the limit changed, then sets Codigo_Pesquisado and
' calls Localizar to reopen the recordset and copy the stored values back onto the controls.
' Vl_Limite holds the last loaded or saved limit and is the baseline for that change check. Each
' Carrega_Grid method builds its SELECT, fills a new DataSet through Procedures.Set_Data_Pesquisa
' and binds it via a fresh BindingSource to a grid and its navigator. Progress goes to
' frm_Principal's status bar and exceptions go to Procedures.Trata_Erros.
Imports Microsoft.VisualBasic.CompilerServices
Imports ADODB
Imports System.Reflection
Imports System.Data.SqlClient

Partial Public Class frm_Analise_Credito
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 0 also resets the buttons through Controla_Botoes(4) after the update; any other
    ''' value leaves the button state to the caller.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' A disabled save button turns the call into a silent no-op, with no status message.
            If Me.btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            ' Queues a Tab keystroke to move focus off the current control; the DoEvents below
            ' lets queued messages run before the fields are read.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' Zero or negative means no entity is loaded; empty or non-numeric label text makes
            ' CDbl throw, which lands in the Catch instead of this message box.
            If CDbl(Me.lbl_Cod.Text) <= 0 Then
                MsgBox("Nenhuma Entidade foi Selecionada.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)

            With TbAnalise_Credito
                Dim Parametro As String = ""
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Parametro = "SELECT * FROM DBO.TBL_ANALISE_CREDITO WHERE (CD_ENTIDADE = 0)"
                    .Open(Parametro, Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Parametro = String.Empty
                End If
                ' The server-side count decides insert versus update; with an existing row the
                ' fields below overwrite the recordset's current row, which is the one Localizar
                ' last loaded. The count uses Cod_Entidade while CD_ENTIDADE is written from
                ' lbl_Cod.Text, so both must hold the same code.
                If Funcoes.Busca_Count("TBL_ANALISE_CREDITO", "CD_ENTIDADE = " & Cod_Entidade) <= 0 Then
                    .AddNew()
                    ' The creating user is set only on insert; CD_USUARIOAT below is rewritten on
                    ' every save.
                    .Fields.Item("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields.Item("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields.Item("CD_ENTIDADE").Value = lbl_Cod.Text
                .Fields.Item("DT_FUNDACAO").Value = txt_DtFundacao.Text
                ' CDbl parses with the current culture, so non-numeric text here throws and the
                ' Catch cancels the pending edit.
                .Fields.Item("VL_FATURAMENTO_ANUAL").Value = CDbl(txt_VlFaturamento_Anual.Text)
                .Fields.Item("VL_LIMITE").Value = CDbl(txt_VlLimite_Credito.Text)
                ' The update timestamp comes from the server clock rather than the client machine.
                .Fields.Item("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(1)
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If Comando = 0 Then
                Controla_Botoes(4)
            End If
            ' Tells Localizar, called at the end, which entity to reload.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            ' History is written only for a positive new limit that differs from the baseline;
            ' e.g. Vl_Limite 5000 and a new limit of 7000 produce a row with VL_LIMITE_ATUAL 7000
            ' and VL_LIMITE_ANTERIOR 5000, while clearing the limit to 0 writes no history.
            If CDbl(txt_VlLimite_Credito.Text) > 0 Then
                If Vl_Limite <> txt_VlLimite_Credito.Text Then
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico Limite de Crédito."
                    Application.DoEvents()
                    ' The Doubles are turned back into text with the culture's decimal separator,
                    ' so commas become dots for the SQL literal: 1500,5 becomes 1500.5.
                    ConexaoBd.CnBanco.Execute("INSERT DBO.TBL_ENTIDADES_LIMITE_CREDITO_HISTORICO (    CD_ENTIDADE,          CD_USUARIO,             CD_USUARIOAT,           VL_LIMITE_ATUAL,                                               VL_LIMITE_ANTERIOR)VALUES                                            (" & Cod_Entidade & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Replace(CDbl(txt_VlLimite_Credito.Text), ",", ".") & ", " & Replace(CDbl(Vl_Limite), ",", ".") & ")")
                    Carrega_Grid_Historico()
                End If
            End If
            ' Becomes the baseline for the next save's change check; Localizar then overwrites it
            ' from VL_LIMITE.
            Vl_Limite = txt_VlLimite_Credito.Text
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' State 1 is adStateOpen; a pending AddNew or edit is cancelled only when the
            ' recordset is open and positioned on a row, so a failed save leaves no half-written
            ' record.
            If TbAnalise_Credito.State = 1 AndAlso Not TbAnalise_Credito.BOF AndAlso Not TbAnalise_Credito.EOF Then TbAnalise_Credito.CancelUpdate()
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Codigo_Pesquisado must be set before calling; it is reset to 0 right after the query, so a
    ''' later call without setting it asks for entity 0.
    ''' </summary>
    Private Sub Localizar()
        Try
            Procedures.Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)

            With TbAnalise_Credito
                ' ADO refuses Open on an already open recordset, so it is closed first.
                If .State = 1 Then .Close()
                ' The recordset stays open on SEL_ANALISE_CREDITO afterwards, so the next Gravar
                ' skips its own Open and updates through this source.
                Dim Parametro = "SELECT * FROM DBO.SEL_ANALISE_CREDITO WHERE (CD_ENTIDADE = " & Codigo_Pesquisado & ")"
                .Open(Parametro, Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Codigo_Pesquisado = 0
                Parametro = String.Empty

                ' Reading Value with no matching row raises an ADO BOF/EOF error, which goes to
                ' the Catch and keeps the previous screen values; a Null field likewise leaves its
                ' control untouched rather than clearing it.
                If IsNumeric(.Fields.Item("CD_ENTIDADE").Value) Then lbl_Cod.Text = .Fields.Item("CD_ENTIDADE").Value
                If IsNumeric(.Fields.Item("VL_FATURAMENTO_ANUAL").Value) Then txt_VlFaturamento_Anual.Text = .Fields.Item("VL_FATURAMENTO_ANUAL").Value
                If IsNumeric(.Fields.Item("VL_LIMITE").Value) Then txt_VlLimite_Credito.Text = .Fields.Item("VL_LIMITE").Value

                ' Only the foundation date is forced to dd/MM/yyyy; the register and update dates
                ' use the default date-to-text conversion.
                If IsDate(.Fields.Item("DT_FUNDACAO").Value) Then txt_DtFundacao.Text = Format(CDate(.Fields.Item("DT_FUNDACAO").Value), "dd/MM/yyyy")
                If IsDate(.Fields.Item("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields.Item("DT_CADASTRO").Value
                If IsDate(.Fields.Item("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields.Item("DT_ATUALIZACAO").Value

                ' Refreshes the baseline Gravar compares against, so the stored limit, not the
                ' typed one, decides whether the next save logs history.
                If IsNumeric(.Fields.Item("VL_LIMITE").Value) Then Vl_Limite = .Fields.Item("VL_LIMITE").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields.Item("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields.Item("DS_LOGIN").Value
                If IsDBNull(.Fields.Item("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields.Item("DS_LOGINAT").Value
                If IsDBNull(.Fields.Item("DS_ENTIDADE").Value) = False Then lbl_Entidade.Text = .Fields.Item("DS_ENTIDADE").Value
            End With
            ' Runs even when some fields were skipped, but not when an exception jumped to the
            ' Catch.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Empty or non-numeric text is first replaced by 0 so Format always receives a number;
    ''' "Standard" then gives grouping and two decimals, e.g. 1234,5 becomes 1.234,50 under a
    ''' Brazilian culture.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            If IsNumeric(txt_VlFaturamento_Anual.Text) = False Then txt_VlFaturamento_Anual.Text = 0
            If IsNumeric(txt_VlLimite_Credito.Text) = False Then txt_VlLimite_Credito.Text = 0
            If IsNumeric(txt_Valor_Bem.Text) = False Then txt_Valor_Bem.Text = 0
            If IsNumeric(txt_Cotas_Socio.Text) = False Then txt_Cotas_Socio.Text = 0
            If IsNumeric(txt_Garantia_Valor.Text) = False Then txt_Garantia_Valor.Text = 0

            txt_VlFaturamento_Anual.Text = Format(txt_VlFaturamento_Anual.Text, "Standard")
            txt_VlLimite_Credito.Text = Format(txt_VlLimite_Credito.Text, "Standard")
            txt_Valor_Bem.Text = Format(txt_Valor_Bem.Text, "Standard")
            txt_Cotas_Socio.Text = Format(txt_Cotas_Socio.Text, "Standard")
            txt_Garantia_Valor.Text = Format(txt_Garantia_Valor.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The entity code is concatenated from lbl_Cod.Text into the SQL, so an empty label yields
    ''' invalid SQL and ends in the Catch.
    ''' </summary>
    Private Sub Carrega_Grid_Socios()
        Try
            ' The Bacen label is cleared whenever the Bacen text box does not hold a number.
            If IsNumeric(txt_Bacen.Text) = False Then lbl_Bacen.Text = ""
            Dim Tabela As New DataSet
            Dim Fonte As New BindingSource
            ' The constant 'Remover' column gives every row a text value for the grid's remove
            ' column.
            Dim Parametro = "SELECT CD_ID, CD_ENTIDADE, CD_USUARIO, CD_USUARIOAT, DS_SOCIO, DS_CARGO, NR_CPFCNPJ, " & _
                            "NR_COTAS, DT_SOCIEDADE, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, 'Remover' AS X_EXCLUIR " & _
                            "FROM DBO.TBL_ANALISE_CREDITO_SOCIOS WHERE (CD_ENTIDADE = " & lbl_Cod.Text & ") " & _
                            "ORDER BY CD_ID"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Sócios."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            Procedures.Set_Data_Pesquisa(Parametro, Tabela, "TBL_ANALISE_CREDITO_SOCIOS", 0)
            Fonte.DataSource = Tabela
            ' Set_Data_Pesquisa is expected to create a table under exactly this name; otherwise
            ' Tables returns Nothing and this line throws.
            Fonte.DataMember = Tabela.Tables("TBL_ANALISE_CREDITO_SOCIOS").TableName
            ' Navigator and grid share one BindingSource, so moving in either keeps them on the
            ' same row.
            Me.nav_Bar_Socios.BindingSource = Fonte
            Me.dgv_Socios.DataSource = Fonte
            If Me.dgv_Socios.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Clears the automatic selection of the first row so no record appears chosen
                ' after loading.
                Me.dgv_Socios.Rows(0).Selected = False
            End If
            ' Closes the loading indicator opened above; on an exception the Catch runs instead
            ' and this line is skipped.
            Procedures.Loading_Fim(False)
            Parametro = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the sibling loaders, this one leaves the Bacen label alone and does not select
    ''' CD_ENTIDADE.
    ''' </summary>
    Private Sub Carrega_Grid_Garantia()
        Try
            Dim Tabela As New DataSet
            Dim Fonte As New BindingSource
            Dim Parametro = "SELECT CD_ID, CD_USUARIO, CD_USUARIOAT, DS_GARANTIA, DS_TIPO, DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, " & _
                            "VL_GARANTIA, 'Remover' AS X_EXCLUIR " & _
                            "FROM DBO.TBL_ANALISE_CREDITO_GARANTIA WHERE (CD_ENTIDADE = " & lbl_Cod.Text & ") " & _
                            "ORDER BY CD_ID"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Garantia/Propriedades."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            Procedures.Set_Data_Pesquisa(Parametro, Tabela, "TBL_ANALISE_CREDITO_GARANTIA", 0)
            Fonte.DataSource = Tabela
            Fonte.DataMember = Tabela.Tables("TBL_ANALISE_CREDITO_GARANTIA").TableName
            Me.nav_Bar_Garantia.BindingSource = Fonte
            Me.dgv_Garantia.DataSource = Fonte
            If Me.dgv_Garantia.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                Me.dgv_Garantia.Rows(0).Selected = False
            End If
            Procedures.Loading_Fim(False)
            Parametro = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Grid_Bens()
        Try
            If IsNumeric(txt_Bacen.Text) = False Then lbl_Bacen.Text = ""
            Dim Tabela As New DataSet
            Dim Fonte As New BindingSource
            ' Also returns CD_CIDADE and the locality and property name columns for the grid to
            ' bind.
            Dim Parametro = "SELECT CD_ID, CD_ENTIDADE, CD_USUARIO, CD_USUARIOAT, DS_ENDERECO, DS_TIPO, DT_CADASTRO, " & _
                            "DT_ATUALIZACAO, VL_BEM, 'Remover' AS X_EXCLUIR, DS_LOCALIDADE, DS_OBSERVACOES, " & _
                            "DS_NOME_PROPRIEDADE, CD_CIDADE " & _
                            "FROM DBO.TBL_ANALISE_CREDITO_BENS WHERE (CD_ENTIDADE = " & lbl_Cod.Text & ") " & _
                            "ORDER BY CD_ID"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Bens/Propriedades."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            Procedures.Set_Data_Pesquisa(Parametro, Tabela, "TBL_ANALISE_CREDITO_BENS", 0)
            Fonte.DataSource = Tabela
            Fonte.DataMember = Tabela.Tables("TBL_ANALISE_CREDITO_BENS").TableName
            Me.nav_Bar_Bens.BindingSource = Fonte
            Me.dgv_Bens.DataSource = Fonte
            If Me.dgv_Bens.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                Me.dgv_Bens.Rows(0).Selected = False
            End If
            Procedures.Loading_Fim(False)
            Parametro = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Grid_Contas()
        Try
            If IsNumeric(txt_Bacen.Text) = False Then lbl_Bacen.Text = ""
            Dim Tabela As New DataSet
            Dim Fonte As New BindingSource
            ' Reads SEL_ANALISE_CREDITO_CONTAS and filters on Cod_Entidade instead of
            ' lbl_Cod.Text, so this grid follows that variable even when the label shows another
            ' code.
            Dim Parametro = "SELECT CD_ID, CD_ENTIDADE, CD_USUARIO, CD_USUARIOAT, CD_BACEN, DS_BACEN, DS_GERENTE, DS_OBS, " & _
                            "NR_TELEFONE, NR_AGENCIA, NR_AGENCIA_DV, NR_CONTA, NR_DV, NR_MODALIDADE_PAGAMENTO, DT_ABERTURA, " & _
                            "DT_CADASTRO, DT_ATUALIZACAO, 'Remover' AS X_EXCLUIR, X_UTILIZA_DDA, X_CONTA_POUPANCA, X_CONTA_PADRAO, " & _
                            "CD_ENTIDADE_FAVORECIDO, DS_ENTIDADE_FAVORECIDO " & _
                            "FROM DBO.SEL_ANALISE_CREDITO_CONTAS " & _
                            "WHERE (CD_ENTIDADE = " & Cod_Entidade & ") " & _
                            "ORDER BY CD_ID"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            ' The table name passed here must match the one read back on the DataMember line.
            Procedures.Set_Data_Pesquisa(Parametro, Tabela, "SEL_ANALISE_CREDITO_CONTAS", 0)
            Fonte.DataSource = Tabela
            Fonte.DataMember = Tabela.Tables("SEL_ANALISE_CREDITO_CONTAS").TableName
            Me.nav_Bar_Contas.BindingSource = Fonte
            Me.dgv_Contas.DataSource = Fonte
            If Me.dgv_Contas.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                Me.dgv_Contas.Rows(0).Selected = False
            End If
            Procedures.Loading_Fim(False)
            Parametro = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Grid_Consultas()
        Try
            If IsNumeric(txt_Bacen.Text) = False Then lbl_Bacen.Text = ""
            Dim Tabela As New DataSet
            Dim Fonte As New BindingSource
            ' Same load pattern as the sibling grids, keyed on lbl_Cod.Text and ordered by CD_ID.
            Dim Parametro = "SELECT CD_ID, CD_ENTIDADE, CD_USUARIO, CD_USUARIOAT, DS_RESULTADO, DS_OBS, DS_ORGAO, " & _
                            "DT_CONSULTA, DT_CADASTRO, DT_ATUALIZACAO, 'Remover' AS X_EXCLUIR " & _
                            "FROM DBO.TBL_ANALISE_CREDITO_CONSULTAS WHERE (CD_ENTIDADE = " & lbl_Cod.Text & ") " & _
                            "ORDER BY CD_ID"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Consultas."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            Procedures.Set_Data_Pesquisa(Parametro, Tabela, "TBL_ANALISE_CREDITO_CONSULTAS", 0)
            Fonte.DataSource = Tabela
            Fonte.DataMember = Tabela.Tables("TBL_ANALISE_CREDITO_CONSULTAS").TableName
            Me.nav_Bar_Consultas.BindingSource = Fonte
            Me.dgv_Consultas.DataSource = Fonte
            If Me.dgv_Consultas.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                Me.dgv_Consultas.Rows(0).Selected = False
            End If
            Procedures.Loading_Fim(False)
            Parametro = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Carrega_Grid_Referencias()
        Try
            If IsNumeric(txt_Bacen.Text) = False Then lbl_Bacen.Text = ""
            Dim Tabela As New DataSet
            Dim Fonte As New BindingSource
            ' Same load pattern again; an empty result only changes the status message and leaves
            ' the grid bound to an empty table.
            Dim Parametro = "SELECT CD_ID, CD_ENTIDADE, CD_USUARIO, CD_USUARIOAT, DS_NOME, DS_EMPRESA, NR_TELEFONE, " & _
                            "DS_OBS, DT_CADASTRO, DT_ATUALIZACAO, 'Remover' AS X_EXCLUIR " & _
                            "FROM DBO.TBL_ANALISE_CREDITO_REFERENCIAS WHERE (CD_ENTIDADE = " & lbl_Cod.Text & ") " & _
                            "ORDER BY CD_ID"
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Referências."
            Application.DoEvents()
            Procedures.Loading_Inicia(False)
            Procedures.Set_Data_Pesquisa(Parametro, Tabela, "TBL_ANALISE_CREDITO_REFERENCIAS", 0)
            Fonte.DataSource = Tabela
            Fonte.DataMember = Tabela.Tables("TBL_ANALISE_CREDITO_REFERENCIAS").TableName
            Me.nav_Bar_Referencias.BindingSource = Fonte
            Me.dgv_Referencias.DataSource = Fonte
            If Me.dgv_Referencias.RowCount = 0 Then
                frm_Principal.st_Status.Text = "Nenhum Registro Localizado."
            Else
                Me.dgv_Referencias.Rows(0).Selected = False
            End If
            Procedures.Loading_Fim(False)
            Parametro = String.Empty
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Turning off column generation means binding fills only the columns defined on each grid, so
    ''' query columns without a matching grid column stay hidden; it has to be set before the grids
    ''' are bound to take effect.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            Me.dgv_Socios.AutoGenerateColumns = False
            Me.dgv_Bens.AutoGenerateColumns = False
            Me.dgv_Contas.AutoGenerateColumns = False
            Me.dgv_Referencias.AutoGenerateColumns = False
            Me.dgv_Consultas.AutoGenerateColumns = False
            Me.dgv_Historico_Alteracoes.AutoGenerateColumns = False
            Me.dgv_Garantia.AutoGenerateColumns = False
        Catch Ex As Exception
            Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
