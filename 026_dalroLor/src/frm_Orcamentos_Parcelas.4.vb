Partial Public Class frm_Orcamentos_Parcelas
    Inherits System.Windows.Forms.Form

    '
    '
    '
    '

    '
    ' *************************************************
    '  LOCALIZAR DADOS PARA MANIPULAÇÃO DE PARCELAS
    ' *************************************************
    Private Sub Localizar()
        ' The lookup filters by both ID and quote number, so an ID from another quote loads
        ' nothing. Codigo_Pesquisado equal to zero means there is nothing to look up, and it is
        ' reset to zero once the recordset is opened.
        Try
            ' Verifica se não existe nenhum código para pesquisar
            If Codigo_Pesquisado = 0 Then Exit Sub
            '
            Call Type_Cast(Me)
            '
            ' Informa ao usuário que inicio a pesquisa
            frm_Principal.st_Status.Text = "Pesquisando dados ..."
            ' DoEvents lets the status text repaint before the blocking database work. It also
            ' lets any queued UI events run in the meantime.
            System.Windows.Forms.Application.DoEvents()
            ' inicio do processo de loading
            Call Loading_Inicia(False)
            ' Verifica se o banco de dados esta aberto
            If TbOrcamentoParcelas.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrcamentoParcelas.Close()
            ' Obtem o valor para ediçao do registro
            Dim Selecao As String = "Select * From [Parcelas_Orcamento] Where ID = " & CStr(Codigo_Pesquisado) & " and Orcamento_Nr = '" & Replace(ed_Orcamento.Text, "'", "''") & "';"
            ' Abre o Banco de Dados
            TbOrcamentoParcelas.Open(Selecao, , 2, 2)
            ' ****
            ' LIMPA AS VARIAVEIS DE CÓDIGO PESQUISADO
            '
            Codigo_Pesquisado = 0
            ' Limpa a variável de Query de Edição
            Selecao = String.Empty
            '
            '
            ' Agora Verifica se existe Registro
            If TbOrcamentoParcelas.RecordCount <= 0 Then Call Controla_Botoes(4) : Loading_Fim(False) : Exit Sub
            ' Carrega os Objetos
            With TbOrcamentoParcelas
                ' carrega o Código do Registro
                If IsNumeric(.Fields("ID").Value) Then lbl_ID.Text = .Fields("ID").Value
                ' **********************************************
                ' ==============> CARREGA DADOS DE PARCELAS
                ' **********************************************
                ' carrega Parcela (Nr) 
                If IsNumeric(.Fields("Parcela").Value) Then ed_NrParcela.Text = .Fields("Parcela").Value
                ' Carrega Valor da Parcela
                If IsNumeric(.Fields("Valor_Parcela").Value) Then txt_VlParcela.Text = .Fields("Valor_Parcela").Value
                ' Carrega Data de Vencimento
                If IsDate(.Fields("Dt_Vencimento").Value) Then txt_DtVencimento.Text = .Fields("Dt_Vencimento").Value
                ' **********************************************
                ' ==============> DADOS PARA MANUTENÇÃO DE DADOS
                'Carrega Data de Cadastro
                If IsDate(.Fields("Dt_Cadastro").Value) Then lbl_DtCadastro.Text = .Fields("Dt_Cadastro").Value
                ' Carrega Data de Atualização 
                If IsDate(.Fields("Dt_Atualizacao").Value) Then lbl_DtAtualizacao.Text = .Fields("Dt_Atualizacao").Value
                '
                Vl_Parcela_Localizada = txt_VlParcela.Text
            End With
            ' 
            ' Atualiza a Barra de Status
            st_Status.Text = "Carregando Dados do Cadastro ..."
            System.Windows.Forms.Application.DoEvents()
            ' Carrega Usuário
            If Not IsDBNull(TbOrcamentoParcelas.Fields("Usuario").Value) Then lbl_Usuario.Text = TbOrcamentoParcelas.Fields("Usuario").Value
            '
            If Not IsDBNull(TbOrcamentoParcelas.Fields("Usuario_At").Value) Then lbl_UsuarioAt.Text = TbOrcamentoParcelas.Fields("Usuario_At").Value
            '
            ' Carrega os Totais das Parcelas
            Call Carrega_Totais_Parcelas()
            ' Controla Botões
            Call Controla_Botoes(4)
            ' Atualiza a Barra de Status
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Errors are reported with the method name and the form name, and the rest of the
            ' routine is skipped.
            Call Trata_Erros(Ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


    '
    ' *************************************************
    '   ROTINA DE NOVO ORÇAMENTO
    ' *************************************************
    '
    Private Sub Novo(ByVal Comando As Byte)
        '
        Try
            ' Verifica se o orçamento principal já esta gravado
            If frm_Chamou_Parcelas = "frm_Orcamentos" Then
                ' When the calling quote's status is 2, no new instalment is started. A status
                ' text that is not numeric makes CDbl throw, and the error ends in Trata_Erros.
                If CDbl(frm_Orcamentos.ed_Status.Text) = 2 Then Exit Sub
            ElseIf frm_Chamou_Parcelas = "frm_Orcamentos_Balcao" Then
                If CDbl(frm_Orcamentos_Balcao.ed_Status.Text) = 2 Then Exit Sub
            End If
            '
            ' Atualiza a Barra de Status
            st_Status.Text = "Gerando novo código ..."
            System.Windows.Forms.Application.DoEvents()
            ' ***************
            '
            ' Verifica se o botão Novo esta ativo
            If Comando = 0 Then
                ' Comando 0 is the button path. A disabled Novo does nothing, and a disabled
                ' Editar offers to save through Gravar(0) before the fields are cleared.
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox(msg_grv_registro, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            ' Caso o botao Cancelar tenha sido pressionado fecha o RecordSet
            If Comando = 2 Then
                ' Only the cancel path (Comando 2) closes the instalment recordset. Other values
                ' leave it as it was.
                If TbOrcamentoParcelas.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrcamentoParcelas.Close()
            End If
            ' Formata os Campos
            Call Type_Cast(Me)
            ' Formata os dados dos campos
            Call Formata_Campos()
            ' Controla Botões
            Call Controla_Botoes(1)
            ' Atualiza a Barra de Status
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    '
    ' *************************************************
    '   ROTINA DE CARREGA DADOS DO ORÇAMENTO
    ' *************************************************
    '
    Private Sub Carrega_Dados_Cabecalho()
        ' 
        Try
            ' Atualiza a Barra de Status
            st_Status.Text = "Carregando dados do Orçamento ..."
            System.Windows.Forms.Application.DoEvents()
            ' Both blocks copy the same header fields from the quote screen named in
            ' frm_Chamou_Parcelas. Any other caller name leaves the header untouched.
            If frm_Chamou_Parcelas = "frm_Orcamentos" Then
                ed_Orcamento.Text = frm_Orcamentos.lbl_Cod.Text
                ed_Cliente.Text = frm_Orcamentos.txt_Cliente.Text
                ' The client name comes from txt_Cliente_Digitado here, but from lkb_Cliente on
                ' the counter screen.
                lab_Cliente.Text = frm_Orcamentos.txt_Cliente_Digitado.Text
                ed_DtEmissao.Text = frm_Orcamentos.txt_DtEmissao.Text
                ed_Usuario.Text = frm_Orcamentos.lbl_Usuario.Text
                ed_Carteira.Text = frm_Orcamentos.txt_Carteira.Text
                lab_Carteira.Text = frm_Orcamentos.lbl_Carteira.Text
                ed_FrPagto.Text = frm_Orcamentos.txt_FrPagto.Text
                lab_FrPagto.Text = frm_Orcamentos.lbl_FrPagto.Text
                ' The main quote screen supplies its total from ed_VlTotal, while the counter
                ' screen supplies ed_VlTotalNF.
                ed_VlLancamento.Text = frm_Orcamentos.ed_VlTotal.Text
            End If
            If frm_Chamou_Parcelas = "frm_Orcamentos_Balcao" Then
                ed_Orcamento.Text = frm_Orcamentos_Balcao.lbl_Cod.Text
                ed_Cliente.Text = frm_Orcamentos_Balcao.txt_Cliente.Text
                lab_Cliente.Text = frm_Orcamentos_Balcao.lkb_Cliente.Text
                ed_DtEmissao.Text = frm_Orcamentos_Balcao.txt_DtEmissao.Text
                ed_Usuario.Text = frm_Orcamentos_Balcao.lbl_Usuario.Text
                ed_Carteira.Text = frm_Orcamentos_Balcao.txt_Carteira.Text
                lab_Carteira.Text = frm_Orcamentos_Balcao.lbl_Carteira.Text
                ed_FrPagto.Text = frm_Orcamentos_Balcao.txt_FrPagto.Text
                lab_FrPagto.Text = frm_Orcamentos_Balcao.lbl_FrPagto.Text
                ed_VlLancamento.Text = frm_Orcamentos_Balcao.ed_VlTotalNF.Text
            End If
            ' Atualiza a Barra de Status
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    '
    ' *************************************************
    '   ROTINA DE CARREGA DADOS DOS TOTAIS DAS PARCELAS
    ' *************************************************
    '
    Private Sub Carrega_Totais_Parcelas()
        '
        Dim Selecao As String = ""
        '
        Try
            ' Atualiza a Barra de Status
            st_Status.Text = "Carregando dados dos totais ..."
            System.Windows.Forms.Application.DoEvents()
            ' Verifica se o objeto esta preenchido, caso não seja preenche o objeto com os valores do SQL
            If TbOrcamento_Total.Source = "" Then
                ' Verifica se o banco de dados esta aberto
                If TbOrcamento_Total.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrcamento_Total.Close()
                ' Carrega os dados da tabela de Parcelas
                Selecao = "Select Sum(Valor_Parcela) As Total From Parcelas_Orcamento Where Orcamento_Nr = '" & Replace(ed_Orcamento.Text, "'", "''") & "';"
                ' Abre o RecordSet para carregar os dados
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, TbOrcamento_Total, Selecao)
                '
                Selecao = String.Empty
            End If
            ' exibe os valores nos campos
            With TbOrcamento_Total
                ' The sum query is built only while Source is empty, so it stays tied to the quote
                ' number present at first load. Requery re-runs it on every call so the total
                ' picks up instalments added or removed since then.
                .Requery()
                If IsDBNull(.Fields("Total").Value) Then ed_VlTotal.Text = 0 Else ed_VlTotal.Text = .Fields("Total").Value
            End With
            ' carrega o Datagrid
            Call Carrega_Dat_Parcelas()
            ' Formata os Campos
            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    '
    ' *************************************************
    '   ROTINA DE CARREGA OS DADOS NO GRID DE PARCELAS
    ' *************************************************
    '
    Private Sub Carrega_Dat_Parcelas()
        '
        Dim Dt_Orcamento_Parc As New DataSet
        ' A new DataSet and BindingSource are created on each call, so the grid always shows a
        ' fresh snapshot of the quote's instalments.
        Dim Parcelas_Orcamento As New BindingSource
        Dim Selecao_Parc As String = "Select * from Parcelas_Orcamento  Where Orcamento_Nr = '" & Replace(ed_Orcamento.Text, "'", "''") & "';"
        Dim Adaptador_Parc As Data.OleDb.OleDbDataAdapter
        Dim total_localizado As Integer
        '
        Try
            ' Atualiza a Barra de Status
            st_Status.Text = "Carregando dados no Grid ..."
            System.Windows.Forms.Application.DoEvents()
            '
            ' inicio do processo de loading
            Call Loading_Inicia(False)
            '
            ' Abre os dados de Parcelas
            Adaptador_Parc = New Data.OleDb.OleDbDataAdapter(Selecao_Parc, ConexaoBd.CnBanco.ConnectionString)
            ' Fill opens and closes its own connection built from the connection string, and
            ' returns the number of rows loaded.
            total_localizado = Adaptador_Parc.Fill(Dt_Orcamento_Parc, "Parcelas_Orcamento")
            ' Carrega as Parcelas
            Parcelas_Orcamento.DataSource = Dt_Orcamento_Parc
            ' Setting DataMember binds the table itself rather than the DataSet.
            Parcelas_Orcamento.DataMember = Dt_Orcamento_Parc.Tables("Parcelas_Orcamento").TableName
            '
            '
            ' Carrega os Dados para Manipulação
            Nav_Bar.BindingSource = Parcelas_Orcamento
            ' The navigator and the grid share one BindingSource, so moving in either one moves
            ' the current row of both.
            dgv_Detalhamento.DataSource = Parcelas_Orcamento
            ' **********************************************
            '
            '' Verifica se retornou dados
            If dgv_Detalhamento.RowCount = 0 Then
                ' Atualiza a Barra de Status
                st_Status.Text = "Não há ITENS de orçamento ..."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                ' 
                dgv_Detalhamento.ClearSelection()
                ' Caso tenha mais de 1
                If IsNumeric(ed_NrParcela.Text) Then
                    ' Instalment number N selects grid row N-1 because rows are zero-based. For
                    ' example, instalment 3 selects row index 2. A number beyond the row count
                    ' selects the last row instead.
                    If CDbl(ed_NrParcela.Text) > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(CDbl(ed_NrParcela.Text) - 1).Selected = True
                    End If
                End If
                ' Coloca foco no DataGridView
                dgv_Detalhamento.Focus()
            End If

            ' fim do processo de loading
            Call Loading_Fim(False)
            Selecao_Parc = String.Empty
            ' Atualiza a Barra de Status
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    '
    ' *************************************************
    '   ROTINA DE FORMATACAO DOS CAMPOS
    ' *************************************************
    '
    Private Sub Formata_Campos()
        '
        Try
            ' Atualiza a Barra de Status
            st_Status.Text = "Formatando dados ..."
            System.Windows.Forms.Application.DoEvents()
            ' Valor Total
            If Not IsNumeric(ed_VlTotal.Text) Then ed_VlTotal.Text = 0
            ' Valor da Parcela
            If Not IsNumeric(txt_VlParcela.Text) Then txt_VlParcela.Text = 0
            ' *******
            txt_VlParcela.Text = Format(txt_VlParcela.Text, "###,###,##0.00")
            ' Non-numeric values were already replaced by 0, so they show as 0.00. The pattern
            ' keeps two decimals and group separators in the current culture, for example 1234.5
            ' becomes 1,234.50 and 0.5 becomes 0.50.
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "###,###,##0.00")
            ' Atualiza a Barra de Status
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    '
    ' *************************************************
    '   ROTINA DE FORMATACAO DO DATAGRID
    ' *************************************************
    '
    Private Sub Alinha_Header()
        Try
            ' The headers are addressed by index, so the grid must already have at least three
            ' columns. Otherwise the error goes to Trata_Erros and AutoGenerateColumns is left
            ' unchanged.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' From here on the grid no longer creates columns from the bound data source.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    '
    ' *************************************************
    '   ROTINA DE CORRECAO DE NR DE PARCELAS
    ' *************************************************
    '
    Private Sub Atualiza_Numero_Parcelas()
        '
        Dim Selecao As String
        Dim Rst_ParcelaNr As ADODB.Recordset
        Dim contator As Integer
        '
        Try
            ' CursorLocation 3 is adUseClient. With a client cursor ADO reports an exact
            ' RecordCount, which the test for existing records depends on.
            Rst_ParcelaNr = New ADODB.Recordset
            With Rst_ParcelaNr
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With
            '
            ' Ajuste no numero das Parcelas
            Selecao = "Select ID,Parcela,Orcamento_Nr From Parcelas_Orcamento Where Orcamento_Nr = '" & Replace(ed_Orcamento.Text, "'", "''") & "';"
            '
            ' Abre o Banco de Dados
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst_ParcelaNr, Selecao)
            ' limpa variavel
            Selecao = String.Empty
            ' Caso exista registro, corrige o numeros das parcelas
            If Rst_ParcelaNr.RecordCount > 0 Then
                ' Numbering starts at 1 and rises by one per row, in the order the recordset
                ' returns the rows.
                contator = 1
                ' Posiciona no alinha 1
                Rst_ParcelaNr.MoveFirst()
                ' *************
                While Not Rst_ParcelaNr.EOF
                    ' Corrige o numero da parcela
                    ConexaoBd.CnBanco.Execute("Update Parcelas_Orcamento Set Parcela = " & contator & " Where Orcamento_Nr = '" & Replace(ed_Orcamento.Text, "'", "''") & "' and ID = " & Rst_ParcelaNr.Fields("ID").Value & ";")
                    '
                    contator = contator + 1
                    '
                    Rst_ParcelaNr.MoveNext()
                    ' *************
                End While
            End If
            '
            ' Fecha o RecordSet
            Rst_ParcelaNr.Close()
            '
            ' Libera memória
            Rst_ParcelaNr = Nothing
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
            If Rst_ParcelaNr IsNot Nothing AndAlso Rst_ParcelaNr.State = ADODB.ObjectStateEnum.adStateOpen Then Rst_ParcelaNr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each recordset is closed only if it is open, because ADO raises an error when Close is
    ''' called on a closed recordset.
    ''' </summary>
    Private Sub frm_Orcamentos_Parcelas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Libera Memória
            If TbOrcamentoParcelas.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrcamentoParcelas.Close()
            TbOrcamentoParcelas = Nothing
            '
            If TbOrcamento_Total.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrcamento_Total.Close()
            TbOrcamento_Total = Nothing
            '
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            '
            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & " - " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
