' These are the event handlers and routines of a form for third-party production orders. The form
' validates a status code against TBL_STATUS and looks up an order by the code typed into
' txt_Codigo. It can create one service order, with a header and its items, from the loaded
' production order inside a transaction. It also fills a temporary table with consumed materials
' whose recorded quantity exceeds the available stock. Most actions read the loaded order's code
' from lbl_Cod.Text and do nothing while it is not numeric. Other forms receive context through
' the shared variables Codigo_Pesquisado, frm_Nome and frm_Chamou. Progress is shown on
' frm_Principal's status bar, and DoEvents is called so it repaints before each blocking database
' call.
Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Ordem_Producao_Terceiros
    Inherits Form

    ''' <summary>
    ''' A numeric code is looked up in TBL_STATUS. If found, its description goes into lbl_Status
    ''' and the error icon is cleared. If not found, the error text is set instead. Non-numeric or
    ''' empty text clears both the label and the error. e.Cancel is never set, so focus can still
    ''' leave the field while the error icon is shown.
    ''' </summary>
    Private Sub ed_Status_Validating(sender As Object, e As CancelEventArgs) Handles ed_Status.Validating
        Try
            If IsNumeric(Me.ed_Status.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()
                Dim Sql As String
                Dim Rst As New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count. ADO server
                    ' cursors can report -1, which would break the zero test below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " + Me.ed_Status.Text
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty
                    ' Zero rows means the code does not exist. The label keeps whatever
                    ' description it showed before, and only the error icon changes.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                    Else
                        Me.lbl_Status.Text = .Fields("DS_STATUS").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Status, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            Else
                Me.lbl_Status.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' The exception message and the method name are passed to Trata_Erros. The status bar
            ' text is left as it was.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CancelaOP_Click(sender As Object, e As EventArgs) Handles btn_CancelaOP.Click
        Call Cancela_Ordem_Producao()
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Opens the change-history search only when an order is loaded. frm_Nome is set first so
        ' it carries this form's name into that search.
        If IsNumeric(Me.lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_GerarOrdemDeServico_Click(sender As Object, e As EventArgs) Handles btn_GerarOrdemDeServico.Click
        Call Gerar_Ordem_Servico()
    End Sub

    ''' <summary>
    ''' Checks that no service order exists yet for this production order, then asks for
    ''' confirmation. Inside one transaction it inserts the header, reads its new code and inserts
    ''' one item per produced product. It then commits and opens frm_Ordem_Servico on the new
    ''' record. Any exception rolls the transaction back.
    ''' </summary>
    Private Sub Gerar_Ordem_Servico()
        Try
            If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            Dim Rst As New ADODB.Recordset
            Dim STS As String
            Dim Cd_Codigo As Long
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                STS = "SELECT CD_ORDEM FROM DBO.TBL_ORDEM_SERVICO WHERE CD_ORDEM_PRODUCAO = " + Me.lbl_Cod.Text
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, STS)
                STS = String.Empty
                ' A production order may produce at most one service order. If one exists, its
                ' CD_ORDEM is shown, the status bar is reset and nothing is written.
                If .RecordCount > 0 Then
                    MsgBox("Atenção! Ordem de Serviço já Gerada com essa Ordem de Produção!" & vbNewLine & "Código do Lançamento da Ordem de Serviço: " & .Fields("CD_ORDEM").Value, vbExclamation, My.Application.Info.Title)
                    .Close()
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If
                .Close()
                Rst = Nothing
            End With
            ' vbDefaultButton2 makes "No" the default button, so pressing Enter does not generate
            ' the order by accident.
            If MsgBox("Confirma Geração da Ordem de Serviço?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If
            ' The transaction starts only after every check and the confirmation have passed.
            ' Early exits above therefore never leave a transaction open.
            If Transacao_Iniciar(Me) = False Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho OS."
            Application.DoEvents()
            ' Copies the header in a single INSERT...SELECT from the view
            ' SEL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO. CD_ENTIDADE/DS_ENTIDADE become the client
            ' fields. The current user is written as both creator and updater, CD_STATUS is fixed
            ' at 1 and NR_TELEFONE at 1.
            CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO(CD_EMPRESA, CD_FILIAL, " &
                    "   CD_USUARIO, CD_USUARIOAT, CD_STATUS, DT_CADASTRO, DT_ATUALIZACAO, " &
                    "   CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DT_EMISSAO, DS_CLIENTE, " &
                    "   DS_OBS, NR_TELEFONE, VL_TOTAL, NR_ITENS, CD_ORDEM_PRODUCAO)" &
                    "SELECT" &
                    "   CD_EMPRESA, CD_FILIAL, " &
                    CStr(Codigo_Usuario) + " , " &
                    CStr(Codigo_Usuario) + ", 1,         GETDATE(),   GETDATE(), " &
                    "   CD_ENTIDADE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DT_EMISSAO, DS_ENTIDADE, " &
                    "   DS_OBS, 1 AS NR_TELEFONE, VL_TOTAL, NR_ITENS, CD_ORDEM_PRODUCAO " &
                    "FROM " &
                    "   DBO.SEL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO " &
                    "WHERE " &
                    "   CD_ENTRADA = " + Me.lbl_Cod.Text, , -1)
            ' The new header's code is read immediately after its insert and before any item
            ' insert. Every item below references it as CD_ENTRADA.
            Cd_Codigo = Busca_Identity("TBL_ORDEM_SERVICO")
            ' Called with a filter on the new CD_ORDEM so that it acts on just the header row that
            ' was inserted.
            Call GravarMD5(String.Format("CD_ORDEM = {0}", Cd_Codigo), "TBL_ORDEM_SERVICO", "")
            frm_Principal.st_Status.Text = "Aguarde Gerando Itens da OS."
            Application.DoEvents()
            Dim Rst_Itens_OS_Faturamento As New ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos Produzidos da Ordem de Produção."
            Application.DoEvents()
            With Rst_Itens_OS_Faturamento
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Produced quantity and consumption cost are aliased to NR_QUANTIDADE, VL_UNITARIO
                ' and VL_TOTAL. The insert below reads them under those names.
                STS = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_PRODUZIDA AS NR_QUANTIDADE, VL_UNITARIO_CUSTO_CONSUMO AS VL_UNITARIO, VL_TOTAL_CUSTO_CONSUMO AS VL_TOTAL FROM DBO.SEL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " + Me.lbl_Cod.Text
                ' This recordset is opened directly rather than through Abrir_RecordSet. The
                ' client-side cursor set above is still what makes RecordCount reliable.
                .Open(STS, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                STS = String.Empty
                If .RecordCount > 0 Then
                    ' Items are renumbered from 1 instead of copying the source CD_ITEM. For
                    ' example, three produced rows become items 1, 2 and 3.
                    Dim Nr_Item_OS_Mov As Long = 1
                    Dim ST_CODIGO_ENTIDADE_FILIAL As String
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código da Entidade da Filial."
                    Application.DoEvents()
                    ' The entity code of the current company branch is looked up once, outside the
                    ' loop. It is written as CD_TECNICO on every item.
                    ST_CODIGO_ENTIDADE_FILIAL = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
                    While Not .EOF
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Itens da OS"
                        Application.DoEvents()
                        ' Text fields have single quotes doubled, and "& """ turns a Null
                        ' description into an empty string. Numbers go through CDbl, and any comma
                        ' is replaced with a dot so they are valid SQL literals; under a
                        ' comma-decimal culture, 2,5 becomes 2.5. A Null numeric field makes CDbl
                        ' throw, which leads to the rollback in the Catch block.
                        CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO_ITENS(" &
                                    "    CD_ENTRADA, " &
                                    "    CD_USUARIO, " &
                                    "    CD_USUARIOAT, " &
                                    "    CD_ITEM, " &
                                    "    CD_MATERIAL, " &
                                    "    DS_MATERIAL, " &
                                    "    DS_UNIDADE, " &
                                    "    DT_CADASTRO, " &
                                    "    DT_ATUALIZACAO, " &
                                    "    NR_QUANTIDADE, " &
                                    "    VL_UNITARIO, " &
                                    "    VL_TOTAL, " &
                                    "    CD_TECNICO)" &
                                    "VALUES " &
                                    "        (" + CStr(Cd_Codigo) + ", " &
                                    " " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & CStr(Nr_Item_OS_Mov) + ", " &
                                    .Fields("CD_MATERIAL").Value &
                                    ", '" & Replace(.Fields("DS_MATERIAL").Value & "", "'", "''") & "', '" &
                                    Replace(.Fields("DS_UNIDADE").Value & "", "'", "''") &
                                    "', GETDATE(),   GETDATE(),      " &
                                    Replace(CStr(CDbl(.Fields("NR_QUANTIDADE").Value)), ",", ".") & ", " &
                                    Replace(CStr(CDbl(.Fields("VL_UNITARIO").Value)), ",", ".") & ", " &
                                    Replace(CStr(CDbl(.Fields("VL_TOTAL").Value)), ",", ".") & ", " &
                                    ST_CODIGO_ENTIDADE_FILIAL &
                                    ")", , -1)
                        Nr_Item_OS_Mov += 1
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            ' The status text is set before the commit. If Transacao_Finalizar fails, the method
            ' exits with no success message and the form is not opened.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If Transacao_Finalizar(Me) = False Then
                Exit Sub
            End If
            Call MsgBox("ORDEM DE SERVIÇO GERADA COM SUCESSO, CÓDIGO DE LANÇAMENTO: " + CStr(Cd_Codigo), vbInformation, My.Application.Info.Title)
            ' Codigo_Pesquisado and frm_Nome = "CHAMOU_CADASTRO" are set before frm_Ordem_Servico
            ' opens, so they are in place when it starts. A live instance is disposed first so a
            ' new one is created for the new code.
            Codigo_Pesquisado = Cd_Codigo
            If Codigo_Pesquisado > 0 Then
                frm_Nome = "CHAMOU_CADASTRO"
                If (frm_Ordem_Servico.IsDisposed = False) Then
                    frm_Ordem_Servico.Dispose()
                End If
                Call CentraMDIFilho(frm_Principal, frm_Ordem_Servico, 0)
                ' Runs after the form is opened and outside the committed transaction, this time
                ' on TBL_ORDEM_SERVICO_ITENS filtered by the new CD_ORDEM.
                Call GravarMD5(String.Format("CD_ORDEM = {0}", Codigo_Pesquisado), "TBL_ORDEM_SERVICO_ITENS", "")
            End If
            Cd_Codigo = Nothing
        Catch ex As Exception
            ' The rollback has its own Try so that a failure while cancelling does not hide the
            ' original exception, which is reported next.
            Try
                Call Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, Me.txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character is passed through Numeros by its character code and replaced with
        ' the character it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, Me.txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' Exits when the text equals txt_DescCampo or when Verifica_Formulario_Ativo returns
            ' False. In either case no query runs and the status bar is not reset.
            If Me.txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If Verifica_Formulario_Ativo(Me) = False Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim Rst As New ADODB.Recordset
                Dim STS As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    STS = "SELECT CD_ENTRADA FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS WHERE (CD_ENTRADA = " + txt_Codigo.Text + ")"
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, STS)
                    STS = String.Empty
                    ' When found, the code is placed in Codigo_Pesquisado before Localizar is
                    ' called. When not found, the field is cleared and Novo(0) is called after the
                    ' message, and focus moves to txt_Cliente when it is enabled.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_ENTRADA").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)
                        If txt_Cliente.Enabled = True Then
                            txt_Cliente.Focus()
                        End If
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                    Rst = Nothing
                End With
            End If

            ' Reached for both numeric and non-numeric text, so the status bar always returns to
            ' "Pronto." after a completed validation.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_OP_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_OP.Click
        ' Both print buttons call the same Relatorio routine. Model 1 and model 2 differ only in
        ' the number passed.
        Call Relatorio(1)
    End Sub

    Private Sub btn_Imprimir_OP_Modelo2_Click(sender As Object, e As EventArgs) Handles btn_Imprimir_OP_Modelo2.Click
        Call Relatorio(2)
    End Sub

    ''' <summary>
    ''' Proceeds only when consumption rows exist for the loaded order. It fills the temporary table
    ''' and opens the shortage form only if that table ended up with rows for this CD_ENTRADA.
    ''' frm_Chamou records this form as the caller.
    ''' </summary>
    Private Sub btn_Consulta_Estoque_Consumidos_Click(sender As Object, e As EventArgs)
        Try
            If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Verificando se existe Consumo Gerado."
            Application.DoEvents()
            If Busca_Count("TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO", "CD_ENTRADA = " + Me.lbl_Cod.Text) > 0 Then
                Call Carregar_Estoque_Ordem_Producao_TMP()
                frm_Principal.st_Status.Text = "Aguarde... Verificando se existe Produção Consumo."
                Application.DoEvents()
                ' This count filters by CD_ENTRADA only, not by user. The temporary table was just
                ' cleared for the current user, not for other users.
                If Busca_Count("TMP_ORDEM_PRODUCAO", "CD_ENTRADA = " + Me.lbl_Cod.Text) > 0 Then
                    frm_Chamou = Me.Name
                    Call CentraMDIFilho(frm_Principal, frm_PesqOrdem_Producao_Consumo_Itens_Sem_Estoque, 3)
                End If
            Else
                Call MsgBox("Nenhum Produto de Consumo Localizado Para a Ordem de Produção " + Me.lbl_Cod.Text, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' First deletes the current user's rows from TMP_ORDEM_PRODUCAO. Then, for each consumption
    ''' row, it compares the branch's available stock with NR_QUANTIDADE_APONTADA and appends a row
    ''' when stock is lower. For example, stock 3 and a recorded quantity of 5 produce a row with
    ''' NR_QUANTIDADE 5 and NR_ESTOQUE_DISPONIVEL "3.00".
    ''' </summary>
    Private Sub Carregar_Estoque_Ordem_Producao_TMP()
        Try
            Dim Rst, Rst_Estoque As ADODB.Recordset
            Dim STS, Nr_Estoque_Disponivel As String
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            CnBanco.Execute("DELETE FROM DBO.TMP_ORDEM_PRODUCAO WHERE CD_USUARIO = " & Codigo_Usuario, , -1)
            Rst = New ADODB.Recordset
            Rst_Estoque = New ADODB.Recordset
            With Rst_Estoque
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Nr_Estoque_Disponivel = String.Empty
            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                STS = "SELECT CD_ENTRADA, CD_ITEM, CD_MATERIAL, CD_USUARIO, NR_QUANTIDADE_APONTADA FROM DBO.TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO WHERE (CD_ENTRADA = " + lbl_Cod.Text + ")"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, STS)
                STS = String.Empty
                If .RecordCount > 0 Then
                    .MoveFirst()
                    While Not .EOF
                        Nr_Estoque_Disponivel = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_ESTOQUE_DISPONIVEL", "TBL_MATERIAIS_ESTOQUE", "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                        ' A material with no stock row, or with a non-numeric value, is treated as
                        ' zero available. Any positive recorded quantity then counts as a
                        ' shortage.
                        If Not IsNumeric(Nr_Estoque_Disponivel) Then Nr_Estoque_Disponivel = 0
                        ' ADO raises an error when Open is called on a recordset that is already
                        ' open (State 1). The previous iteration's set is therefore closed before
                        ' each possible reopen.
                        If Rst_Estoque.State = 1 Then
                            Rst_Estoque.Close()
                        End If
                        If CDbl(Nr_Estoque_Disponivel) < CDbl(.Fields("NR_QUANTIDADE_APONTADA").Value) Then
                            ' The SELECT is used only to get an updatable recordset with the
                            ' temporary table's columns so that AddNew and Update can insert one
                            ' row. It is reopened for each shortage.
                            STS = "SELECT * FROM DBO.TMP_ORDEM_PRODUCAO WHERE (CD_ENTRADA = " + Me.lbl_Cod.Text + ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                            Rst_Estoque.Open(STS, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            STS = String.Empty
                            With Rst_Estoque
                                .AddNew()
                                .Fields("CD_USUARIO").Value = Codigo_Usuario
                                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                                .Fields("CD_FILIAL").Value = Codigo_Filial
                                .Fields("CD_ENTRADA").Value = Rst.Fields("CD_ENTRADA").Value
                                .Fields("CD_MATERIAL").Value = Rst.Fields("CD_MATERIAL").Value
                                .Fields("CD_ITEM").Value = Rst.Fields("CD_ITEM").Value
                                .Fields("NR_QUANTIDADE").Value = Rst.Fields("NR_QUANTIDADE_APONTADA").Value
                                ' Stock is stored as text with two decimals and a dot separator.
                                ' For example, 3 becomes "3,00" under a comma culture and then
                                ' "3.00".
                                .Fields("NR_ESTOQUE_DISPONIVEL").Value = Replace(Format(CDbl(Nr_Estoque_Disponivel), "##0.00"), ",", ".")
                                .Update()
                            End With
                        End If
                        System.Windows.Forms.Application.DoEvents()
                        .MoveNext()
                    End While
                End If
            End With
            ' Rst_Estoque is closed here only if at least one shortage was written and left it
            ' open.
            If Rst_Estoque.State = 1 Then
                Rst_Estoque.Close()
                Rst_Estoque = Nothing
            End If
            ' Rst is always closed. If an exception occurs earlier, both recordsets are left to
            ' the Catch block without being closed.
            Rst.Close()
            Rst = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Atualizar_Produtos_Consumo_Click(sender As Object, e As EventArgs)
        ' Regeneration runs only when an order is loaded and the user answers Yes. Answering No,
        ' or having no loaded order, leaves the consumption products untouched.
        If IsNumeric(Me.lbl_Cod.Text) Then
            If MsgBox("Os Produtos de Consumo serão excluídos e gerados conforme Ficha Técnica Atual." & vbNewLine & "Prosseguir?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                Call Atualizar_Produto_Consumo()
            End If
        End If
    End Sub

End Class
