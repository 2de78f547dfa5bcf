Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Importar_Cupom
    Inherits System.Windows.Forms.Form

#Region "Carrega Imagens e Permissoes Usuario"
    Private Sub Carrega_Imagens()
        ' *********************************************************************************
        '                  Carrega imagens utilizadas no forms de manutenção/menu
        ' *********************************************************************************

        Try
            Me.nav_Bar.ImageList = frm_Principal.img_Menus                             ' lista de imagens no menu de funcoes (Novo, Apagar, Alterar, ......)

            ' The numbers are positions in frm_Principal.img_Menus, so reordering that list
            ' changes these icons.
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)             ' Imagem funcao Pesquisar 
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)              ' Imagem funcao Limpar
            Me.btn_Gerar_Arquivo.Image = frm_Principal.img_Menus.Images.Item(20)          ' Imagem funcao Gerar Arquivo
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)                  ' Imagem funcao Sair

            Me.btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            Me.btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)

        Catch Exc As Exception
            ' The failing method name is added to the message so the error handler can show where
            ' it happened.
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) ' Chama funcao tratamento de erros
        End Try
    End Sub
    Private Function Get_Permissao_User_OLD() As Byte
        ' ****************************************************
        '   Verifica As Permissões do Usuário para cada tela
        ' ****************************************************

        Try                                                                            ' Tratamento de erros
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' This lets the status bar repaint before the blocking query runs.
            Application.DoEvents()                                                         ' Aguarda a Troca dos Objetos 

            With TbPermissoes                                                              ' Recebe Recordset com Tabela de Permissoes
                ' TbPermissoes must already hold a Recordset instance, because this method does
                ' not create it.
                .ActiveConnection = ConexaoBd.CnBanco                            ' Configura conexao com Banco de Dados
                .CursorLocation = CursorLocationEnum.adUseClientBatch                      ' Local do Cursor em modo Batch
            End With                                                                       ' End do With 

            ' The view is filtered by form name, so Me.Name must match DS_NOMEFORM exactly.
            Dim LSQL As String = "SELECT * FROM " & "DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & "WHERE (DS_NOMEFORM = '" & Me.Name.ToString & "') AND " & "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, LSQL)                     ' Chama funcao para abrir o Banco de Dados  
            LSQL = String.Empty

            ' The read-only suffix is added only when insert, delete and update are all denied.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False _
                And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If


        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) ' Chama funcao tratamento de erros
        End Try                                                                       ' Finaliza o tratamento de erros 

    End Function
#End Region
    Private Sub Carrega_Grid()
        ' **************************
        ' *   Carrega o DataGrid   *
        ' **************************

        Try                                                                   ' Inicio do tratamento de erros

            '----------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Carregando Cupons."
            ' This repaints the status text before the grid query blocks the UI thread.
            Application.DoEvents()
            '----------------------------------------------------------------------------


            Dim LSQL As String = ""                                           ' String com o SQL

            Loading_Inicia(False)

            ' Fill adds rows to the existing table, so clearing first keeps a repeated search from
            ' piling up old rows.
            Ds_Titulos.Clear()                                                        ' Limpa para nao exibir
            LSQL = "SELECT * FROM DBO.TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS " & "WHERE CD_USUARIO = " & Codigo_Usuario & " " & "ORDER BY NR_CUPOM_FISCAL DESC"
            '---------------------------------------------
            X_Pesquisou = False
            ' A new adapter is built on each load. It opens and closes its own OleDb connection
            ' from the ADODB connection string.
            Dt_Adapter = New System.Data.OleDb.OleDbDataAdapter(LSQL, ConexaoBd.CnBanco.ConnectionString)                      ' Tabela Referente ao LSQL
            ' The DataTable is literally named "DBO.TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS". The
            ' DataMember and the total below must use the same string.
            Dt_Adapter.Fill(Ds_Titulos, "DBO.TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS")
            Bs_Titulos.DataSource = Ds_Titulos                                            ' Carrega o objeto Binding Source com o conteudo do DataSet 
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS").TableName()
            ' The navigator and the grid share one BindingSource, so moving in either one moves
            ' the current row in both.
            Me.nav_Bar.BindingSource = Bs_Titulos                                          ' Carrega  navegador + bind + dataset + dataadapter + datatable 
            Me.dgv_Cupom.DataSource = Bs_Titulos                                          ' Carrega o DataGrid com o objeto BindingSource

            ' With no rows, the method exits before X_Pesquisou is set to True, so an empty search
            ' still counts as not searched. Loading_Fim must run first, or the loading indicator
            ' stays up behind the message box.
            If dgv_Cupom.RowCount <= 0 Then
                Loading_Fim(False)
                MsgBox("Nenhum Registro Localizado!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            Else
                '----------------------------------------------------------------------------
                frm_Principal.st_Status.Text = "Aguarde... Carregando Outros Dados dos Cupons."
                ' This repaints the status text again before the sale lookup runs.
                Application.DoEvents()
                '----------------------------------------------------------------------------

                Dim Tb_CupomFiscal As New Recordset                                             ' Recebe Recordset com dados do Cupom Fiscal
                With Tb_CupomFiscal                                                             ' Recebe Recordset com tabela
                    .ActiveConnection = ConexaoBd.CnBanco                                 ' Configura conexao com Banco de Dados
                    .CursorLocation = CursorLocationEnum.adUseClientBatch                       ' Local do Cursor em modo Batch
                End With                                                                        ' End do With 

                ' Defaults are read only from the sale of the row that is current right after
                ' binding, not from every listed receipt.
                LSQL = "SELECT CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_VENDEDOR FROM DBO.TBL_PDV " &
                       "WHERE CD_PDV = " & Me.dgv_Cupom.CurrentRow.Cells("CD_PDV").Value
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_CupomFiscal, LSQL)    ' Chama funcao para abrir o Banco de Dados 
                LSQL = String.Empty
                Try

                    ' If no sale matches, the wallet, payment method and salesperson boxes keep their
                    ' current contents.
                    If Tb_CupomFiscal.RecordCount > 0 Then
                        Dim _Cancel As New CancelEventArgs

                        ' Each default is filled only when the box holds no number yet, so a value the
                        ' staff typed is never overwritten.
                        If Not IsNumeric(Me.txt_Carteira.Text) Then
                            If IsNumeric(Tb_CupomFiscal.Fields("CD_CARTEIRA").Value) Then
                                Me.txt_Carteira.Text = Tb_CupomFiscal.Fields("CD_CARTEIRA").Value

                                ' The Validating handler is called directly so a filled-in default
                                ' gets the same handling as a typed value. The same _Cancel is passed
                                ' to all three calls, and its result is not checked here.
                                Call Me.txt_Carteira_Validating(Me, _Cancel)
                            End If
                        End If

                        If Not IsNumeric(Me.txt_FrPagto.Text) Then
                            If IsNumeric(Tb_CupomFiscal.Fields("CD_FORMA_PAGAMENTO").Value) Then
                                Me.txt_FrPagto.Text = Tb_CupomFiscal.Fields("CD_FORMA_PAGAMENTO").Value

                                Call Me.txt_FrPagto_Validating(Me, _Cancel)
                            End If
                        End If

                        If Not IsNumeric(Me.txt_Vendedor.Text) Then
                            If IsNumeric(Tb_CupomFiscal.Fields("CD_VENDEDOR").Value) Then
                                Me.txt_Vendedor.Text = Tb_CupomFiscal.Fields("CD_VENDEDOR").Value

                                Call Me.txt_Vendedor_Validating(Me, _Cancel)
                            End If
                        End If
                    End If

                Finally
                ' The recordset is closed here on every path, whether or not a sale was found.
                If Tb_CupomFiscal.State <> ObjectStateEnum.adStateClosed Then Tb_CupomFiscal.Close()
                Tb_CupomFiscal = Nothing
                End Try

            End If

            Loading_Fim(False)
            If Me.dgv_Cupom.RowCount > 0 Then
                ' This is the total of every loaded receipt, whether or not it is checked. For
                ' example, 10.50 + 20.00 + 5.25 shows 35.75, formatted in the current culture.
                Me.lbl_VlPesquisado.Text = CDbl(Ds_Titulos.Tables("DBO.TMP_NOTAS_EMITIDAS_CUPONS_REFERENCIADOS").Compute("Sum(VL_TOTAL_CUPOM)", ""))
            End If

            X_Pesquisou = True
            LSQL = String.Empty

            '----------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Pronto."
            '----------------------------------------------------------------------------

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing) ' Chama funcao tratamento de erros
        End Try                                                               ' Finaliza o tratamento de erros
    End Sub


End Class
