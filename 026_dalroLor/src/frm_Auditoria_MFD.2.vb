Imports System.Reflection
Imports System.Windows.Forms.ToolStripLabel
Imports ADODB

Partial Public Class frm_Auditoria_MFD
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the button and navigation icons by fixed position from the main form's shared image
    ''' list, so changing the order of that list changes which icon each button shows.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images.Item(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images.Item(17)
        Catch ex As Exception
            ' A failure here is only shown in a message box, so the form still opens without its
            ' images.
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Marks every row currently in the grid for correction by setting its X_CORRIGIR cell to True,
    ''' showing a status message before and after.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try

            Dim Msg As String = "Aguarde... Selecionando Cupons."
            Atualizar_Menu_Status(Msg)

            Loading_Inicia(False)

            ' RowCount can be zero, in which case the loop body never runs and only the status
            ' messages change.
            For i As Integer = 0 To Me.dgv_Sistema.RowCount - 1
                dgv_Sistema.Rows(i).Cells("X_CORRIGIR").Value = True
            Next

            Loading_Fim(False)

            Msg = "Pronto."
            Atualizar_Menu_Status(Msg)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btn_Todos_Click: clears the X_CORRIGIR mark on every grid row.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try

            Dim Msg As String = "Aguarde... Desmarcando Todos os Títulos."
            Atualizar_Menu_Status(Msg)

            Loading_Inicia(False)

            For i As Integer = 0 To Me.dgv_Sistema.RowCount - 1
                dgv_Sistema.Rows(i).Cells("X_CORRIGIR").Value = False
            Next

            Loading_Fim(False)

            Msg = "Pronto."
            Atualizar_Menu_Status(Msg)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' True only when both statuses, after trimming spaces, are exactly "CANCELADO"; the comparison
    ''' is case-sensitive, so "Cancelado" does not count.
    ''' </summary>
    Private Function Ambos_Cancelados(statusSistema As String, statusTemp As String) As Boolean
        Return (Trim(statusSistema) = "CANCELADO" And Trim(statusTemp) = "CANCELADO")
    End Function

    ''' <summary>
    ''' Returns True when the staged coupon needs no further item checks. That is the case when both
    ''' sides are cancelled, and the staged row is then deleted here, or when a header field
    ''' differs. Cd_Pdv is filled from the system row only when the coupon exists there. When it
    ''' does not exist, the result is False and Cd_Pdv keeps the value the caller passed in.
    ''' </summary>
    Private Function X_Divergencia_Cabecalho(ByRef TbTmp As ADODB.Fields, ByRef Cd_Pdv As String) As Boolean

        Dim x_Achou_Jogou_Na_Temp As Boolean = False
        Dim Tb_Sistema As New ADODB.Recordset

        Try

            Dim Sql As String = String.Empty

            With Tb_Sistema
                .ActiveConnection = CnBanco
                ' Client-side batch cursor, so RecordCount below gives the real row count instead
                ' of -1.
                .CursorLocation = CursorLocationEnum.adUseClientBatch
                If .State = 1 Then .Close()
            End With

            '------------------------------------------------------------------------------------------------------------------------
            'BUSCAR OS DADOS NO SISTEMA
            '------------------------------------------------------------------------------------------------------------------------
            Sql = "SELECT * FROM dbo.SEL_PDV WHERE NR_CUPOM_FISCAL = " & TbTmp("NR_CUPOM").Value & " AND NR_SERIE = '" & Replace(lbl_Nr_Serie_Impressora.Text, "'", "''") & "'"
            ' The coupon number is concatenated unquoted, so it must be numeric. The serial has
            ' its single quotes doubled so it stays one SQL string literal.
            Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Sistema, Sql)

            Sql = String.Empty
            '------------------------------------------------------------------------------------------------------------------------
            'SE EXISTIR NO SISTEMA :
            '------------------------------------------------------------------------------------------------------------------------
            If Tb_Sistema.RecordCount > 0 Then

                'SE AMBOS ESTIVEREM COMO CANCELADO
                If Ambos_Cancelados(Tb_Sistema.Fields("DS_STATUS").Value, TbTmp("DS_STATUS").Value) Then
                    ' A coupon cancelled on both sides is treated as settled and dropped from
                    ' staging. Returning True keeps the caller from checking its items.
                    Remover_Cupom_Temp(TbTmp("NR_CUPOM").Value)
                    x_Achou_Jogou_Na_Temp = True
                Else

                    '------------------------------------------------------------------------------------------------------------------------
                    'CASO TENHA DIVERGENCIA NO CABEÇALHO (STATUS, VALOR TOTAL OU DATA DE FECHAMENTO)
                    '------------------------------------------------------------------------------------------------------------------------
                    If Trim(Tb_Sistema.Fields("DS_STATUS").Value) <> Trim(TbTmp("DS_STATUS").Value) Or
                        Format(CDate(Tb_Sistema.Fields("DT_CUPOM_FISCAL").Value), "yyyy-MM-dd") <> Format(CDate(TbTmp("DT_CUPOM_FISCAL").Value), "yyyy-MM-dd") Or
                        CDbl(Tb_Sistema.Fields("VL_TOTAL_CUPOM").Value) <> CDbl(TbTmp("VL_TOTAL_CUPOM").Value) Or
                        CDbl(Tb_Sistema.Fields("VL_DESCONTO").Value) <> CDbl(TbTmp("VL_DESCONTO").Value) Or
                        CDbl(Tb_Sistema.Fields("VL_ACRESCIMO").Value) <> CDbl(TbTmp("VL_ACRESCIMO").Value) Then

                        ' Dates are compared only to the day through the yyyy-MM-dd format, so
                        ' different times on the same day match. Values are compared as Double, so
                        ' a stored "10.50" and 10.5 are equal.
                        x_Achou_Jogou_Na_Temp = True
                    End If

                End If

                ' Read after either branch, so the caller gets the PDV code even for a cancelled
                ' or divergent coupon.
                Cd_Pdv = Tb_Sistema.Fields("CD_PDV").Value

            End If

            Tb_Sistema.Close()
            TbTmp = Nothing
            Tb_Sistema = Nothing

            ' A coupon missing from the system falls through to here with False and an unchanged
            ' Cd_Pdv.
            Return x_Achou_Jogou_Na_Temp

        Catch ex As Exception
            Fechar_Recordset(Tb_Sistema)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            ' On an error the result is whatever had been decided before the failure, which is
            ' False if the failure happened before any comparison.
            Return x_Achou_Jogou_Na_Temp
        End Try
    End Function

    ''' <summary>
    ''' Looks up one staged item in the system by PDV code, item code and printer serial. It returns
    ''' True when any quantity, value, tax or cancel field differs, or when the item is not found in
    ''' the system at all.
    ''' </summary>
    Private Function X_Achou_Diferenca_De_Item_Sistema(ByRef TbTmpItens As ADODB.Fields, ByRef CdPdv As String) As Boolean

        Dim x_Achou_Jogou_Na_Temp As Boolean = False
        Dim Tb_Sistema As New ADODB.Recordset

        Try

            Dim Sql As String = String.Empty

            With Tb_Sistema
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
                If .State = 1 Then .Close()
            End With

            '------------------------------------------------------------------------------------------------------------------------
            'BUSCAR OS DADOS NO SISTEMA
            '------------------------------------------------------------------------------------------------------------------------
            Sql = "SELECT * FROM dbo.SEL_PDV_ITENS WHERE CD_PDV = " & CdPdv & " AND CD_ITEM = " & TbTmpItens("CD_ITEM").Value & " AND NR_SERIE = '" & Replace(lbl_Nr_Serie_Impressora.Text, "'", "''") & "'"
            ' CdPdv and CD_ITEM go into the SQL unquoted, so both must be numeric. An empty CdPdv
            ' would make the statement invalid, which is why the caller checks it before this path
            ' is reached.
            Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Sistema, Sql)

            Sql = String.Empty

            '------------------------------------------------------------------------------------------------------------------------
            'SE EXISTIR NO SISTEMA :
            '------------------------------------------------------------------------------------------------------------------------
            If Tb_Sistema.RecordCount > 0 Then

                '------------------------------------------------------------------------------------------------------------------------
                'CASO TENHA DIVERGENCIA NO ITEM 
                '------------------------------------------------------------------------------------------------------------------------
                If CDbl(Tb_Sistema.Fields("NR_QUANTIDADE").Value) <> CDbl(TbTmpItens("NR_QUANTIDADE").Value) Or
                    CDbl(Tb_Sistema.Fields("VL_UNITARIO").Value) <> CDbl(TbTmpItens("VL_UNITARIO").Value) Or
                    CDbl(Tb_Sistema.Fields("VALOR_TOTAL_LIQUIDO_ITEM").Value) <> CDbl(TbTmpItens("VL_TOTAL").Value) Or
                    Trim(Tb_Sistema.Fields("DS_SITTRIBUTARIA").Value) <> Trim(TbTmpItens("CD_SITUACAO_TRIBUTARIA").Value) Or
                    CDbl(Tb_Sistema.Fields("VL_BASE_ICMS").Value) <> CDbl(TbTmpItens("VL_BASE_ICMS").Value) Or
                    CDbl(Tb_Sistema.Fields("VL_DESCONTO_ITEM").Value) <> CDbl(TbTmpItens("VL_DESCONTO_ITEM").Value) Or
                    CDbl(Tb_Sistema.Fields("VL_ACRESCIMO_ITEM").Value) <> CDbl(TbTmpItens("VL_ACRESCIMO_ITEM").Value) Or
                    CDbl(Tb_Sistema.Fields("AL_ICMS").Value) <> CDbl(TbTmpItens("AL_ICMS").Value) Or
                    Trim(Tb_Sistema.Fields("X_CANCELADO_MFD_X_SISTEMA").Value) <> Trim(TbTmpItens("X_CANCELADO").Value) Then

                    x_Achou_Jogou_Na_Temp = True

                End If

            Else
                ' An item staged but absent from the system counts as a divergence.
                x_Achou_Jogou_Na_Temp = True
            End If

            Tb_Sistema.Close()
            TbTmpItens = Nothing
            Tb_Sistema = Nothing

            Return x_Achou_Jogou_Na_Temp

        Catch ex As Exception
            Fechar_Recordset(Tb_Sistema)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            ' Unlike the header check, an error here returns True, so a coupon whose items could
            ' not be compared stays in staging.
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Walks the current user's staged items for one coupon and stops at the first divergent one.
    ''' It returns False when there are no staged items or none differ. No return type is declared,
    ''' so the Boolean comes back as Object.
    ''' </summary>
    Private Function X_Tem_Divergencia_Itens_Temp_X_Sistema(NrCupom As String, ByRef CdPdv As String)
        Dim x_Achou_Divergencia As Boolean = False

        Try

            Dim Sql As String = String.Empty

            Dim Tb_Temp_Itens As New ADODB.Recordset

            With Tb_Temp_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
                If .State = 1 Then .Close()
            End With

            '------------------------------------------------------------------------------------------------------------------------
            'ABRO O RECORDSET DE ITENS DA TEMP PARA TRABALHAR COM OS ITENS DA TABELA TEMPORARIA
            '------------------------------------------------------------------------------------------------------------------------
            Sql = "SELECT * FROM dbo.TMP_PDV_AUDITORIA_CAT_ITENS WHERE NR_CUPOM_FISCAL = " & NrCupom & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario
            ' Filtering by CD_USUARIO keeps other users' staged items for the same coupon number
            ' out of this check.
            Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Temp_Itens, Sql)

            Sql = String.Empty
            '------------------------------------------------------------------------------------------------------------------------
            'SE EXISTIR ITENS NA TABELA TEMPORARIA :
            '------------------------------------------------------------------------------------------------------------------------
            If Tb_Temp_Itens.RecordCount > 0 Then

                'PASSO ITEM POR ITEM VERIFICANDO AO MENOS UMA DIVERGENCIA
                While Not Tb_Temp_Itens.EOF

                    ' Each call overwrites the flag, so it holds the result for the last item
                    ' checked, and the loop stops as soon as that result is True.
                    x_Achou_Divergencia = X_Achou_Diferenca_De_Item_Sistema(Tb_Temp_Itens.Fields, CdPdv)

                    'SE ACHOU O ITEM ESTÁ DIVERGENTE AO SISTEMA
                    If x_Achou_Divergencia = True Then
                        ' Jumping to the last row and then letting MoveNext run puts the cursor at
                        ' EOF and ends the loop. For example, with three items where the second
                        ' differs, the third is never checked and True is returned.
                        Tb_Temp_Itens.MoveLast() 'Sai do laço de repetição quando encontrar alguma divergência no cupom
                    End If

                    Tb_Temp_Itens.MoveNext()
                End While

            End If

            Tb_Temp_Itens.Close()
            Tb_Temp_Itens = Nothing

            ' On an error the Catch returns the flag as it stood, so a coupon that fails partway
            ' through can look clean.
            Return x_Achou_Divergencia

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Return x_Achou_Divergencia
        End Try
    End Function

    ''' <summary>
    ''' Deletes the current user's staging row for one coupon number. Errors are reported and not
    ''' rethrown, so callers carry on as if the delete succeeded.
    ''' </summary>
    Private Sub Remover_Cupom_Temp(NrCupom As String)
        Try

            ' NrCupom is concatenated unquoted, so it must be numeric; the user code limits the
            ' delete to this user's rows.
            Dim SQL As String = "DELETE FROM dbo.TMP_PDV_AUDITORIA_CAT WHERE NR_CUPOM = " & NrCupom & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario

            CnBanco.Execute(SQL)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Walks every staged coupon of the current user and removes those whose header, item set and
    ''' items all match the system. What is left in TMP_PDV_AUDITORIA_CAT are the divergent coupons,
    ''' the ones with a failed check, and the ones not found in the system.
    ''' </summary>
    Private Sub Verificar_Divergencias_Dados_Temp_X_Sistema()
        Try

            Dim Msg As String = "Aguarde... Verificando dados divergentes."
            Atualizar_Menu_Status(Msg)

            Dim Cod_Pdv As String = String.Empty
            Dim Sql_Cabecalho As String = String.Empty

            Dim Tb_Temp As New ADODB.Recordset
            Dim Tb_Sistema As New ADODB.Recordset

            With Tb_Temp
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
                If .State = 1 Then .Close()
            End With

            '------------------------------------------------------------------------------------------------------------------------
            'ABRO O RECORDSET DA TEMP PARA TRABALHAR COM OS CUPONS DE CADA PDV
            '------------------------------------------------------------------------------------------------------------------------
            Sql_Cabecalho = "SELECT * FROM dbo.TMP_PDV_AUDITORIA_CAT WHERE NR_CUPOM > 0 AND CD_USUARIO = " & Variaveis.Codigo_Usuario
            ' NR_CUPOM > 0 leaves out staging rows without a coupon number.
            Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Temp, Sql_Cabecalho)

            Sql_Cabecalho = String.Empty

            '------------------------------------------------------------------------------------------------------------------------
            'SE EXISTIR CUPONS NA TABELA TEMPORARIA :
            '------------------------------------------------------------------------------------------------------------------------
            If Tb_Temp.RecordCount > 0 Then

                'Passo por todos os cupons do PDV PARA VERIFICAR SE A UM ALGUMA DIESCREPONCIA
                While Not Tb_Temp.EOF 'PASSO CADA CUPOM PARA VERIFICAR SE AO MENOS UM CAMPO INFORMADO NA TEMPORARIA É DIFERENTE DO SISTEMA
                    '----------------------------------------------------------------------------------------------------       
                    'VERIFICO CAMPOS DE CABEÇALHO (STATUS, DATA, VALOR TOTAL, DESCONTO E ACRÉSCIMO)
                    '----------------------------------------------------------------------------------------------------       
                    Cod_Pdv = String.Empty
                    ' Cod_Pdv is reset before each call because X_Divergencia_Cabecalho fills it
                    ' only when the coupon exists in the system. Without the reset, a missing
                    ' coupon would inherit the previous coupon's PDV code.
                    Dim divergenciaCabecalho As Boolean = X_Divergencia_Cabecalho(Tb_Temp.Fields, Cod_Pdv)

                    'SE NAO ACHOU DIVERGENCIA DE CABEÇALHO , CONTINUO VERIFICANDO PARA SEGUIR PARA A PROXIMA ETAPA
                    If Not divergenciaCabecalho Then

                        'VERIFICO SE NAO EXISTE ALGUM ITEM NO SISTEMA A MAIS QUE NÃO VIU NA TEMPORARIA
                        If Cod_Pdv <> "" AndAlso Not Itens_AMais_No_Sistema(Tb_Temp.Fields("NR_CUPOM").Value, Cod_Pdv) Then

                            'Caso cabeçalho sem divergencia no itens veio sem divergencia , remover da temporaria
                            If Not X_Tem_Divergencia_Itens_Temp_X_Sistema(Tb_Temp.Fields("NR_CUPOM").Value, Cod_Pdv) Then
                                ' Removal needs three things in order: no header divergence, a PDV
                                ' code found, and no extra system items, and then no divergent
                                ' staged item. The delete goes through the connection rather than
                                ' through Tb_Temp, and the loop keeps moving over the rows it
                                ' already fetched.
                                Remover_Cupom_Temp(Tb_Temp.Fields("NR_CUPOM").Value)
                            End If

                        End If

                    End If

                    ' Runs for every coupon, whether it was removed, kept, or already deleted
                    ' inside X_Divergencia_Cabecalho.
                    Tb_Temp.MoveNext()
                End While

            End If

            ' Only Tb_Temp was opened. Tb_Sistema is just released.
            Tb_Temp.Close()
            Tb_Temp = Nothing
            Tb_Sistema = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
