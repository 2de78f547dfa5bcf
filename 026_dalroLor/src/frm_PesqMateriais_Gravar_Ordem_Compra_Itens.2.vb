' Writes purchase-order items from the rows in dgv_Pesquisa and copies picked materials back into
' the calling report form. Selecionar adds one row per qualifying grid line to
' TBL_COMPRAS_ORDEM_COMPRA_ITENS through an ADO recordset, then runs
' SP_CALCULA_IMPOSTOS_COMPRAS_ORDEM_COMPRA for that item. Both steps run only when
' Variaveis.frm_Chamou names the order-items form. The three report methods act only when
' frm_Chamou starts with "frm_Rel_". They find their target controls by the names held in
' txt_Relatorio and lbl_Relatorio. Get_Campo_Digitado_Relatorios sets X_Pesquisa_Nome_Digitado,
' and Selecionar reads that flag to decide whether to send a TAB key.
Partial Public Class frm_PesqMateriais_Gravar_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name of the report control that receives material codes; the report methods match controls
    ''' against it.
    ''' </summary>
    Private txt_Relatorio As String
    ''' <summary>
    ''' Name of the report control that receives the material description, or "SELEÇÃO MULTIPLA" for
    ''' a multi-row pick.
    ''' </summary>
    Private lbl_Relatorio As String
    ''' <summary>
    ''' Set when the report's code box held typed non-numeric text; when it is set, Selecionar sends
    ''' no TAB.
    ''' </summary>
    Private X_Pesquisa_Nome_Digitado As Boolean

    Private Dt_Adapter As System.Data.OleDb.OleDbDataAdapter

    ''' <summary>
    ''' X_Fechar decides whether the form closes afterwards or stays open with an emptied
    ''' Ds_Pesquisa for another search.
    ''' </summary>
    Private Sub Selecionar(Optional ByVal X_Fechar As Boolean = True)
        Dim X_Recordset As ADODB.Recordset = Nothing
        Try

            ' An empty grid leaves at once; the Finally block still runs and receives a Nothing
            ' recordset.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            ' DoEvents lets the status text repaint before the long loop blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            ' Commits any cell still being edited, so a quantity the user just typed is read
            ' below.
            dgv_Pesquisa.EndEdit()

            Dim cb As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter)

            Dim ds As DataSet = Ds_Pesquisa
            Dim ches As DataTable = ds.Tables(0).GetChanges()

            Dim X_Ordem_Compra As String
            X_Ordem_Compra = ""

            ' Only this caller does any work; for any other caller the method goes straight to
            ' closing or resetting.
            Select Case Variaveis.frm_Chamou

                Case "frm_Compras_Ordem_Compra_Itens"

                    Dim X_Clientes_Sem_Filial As Boolean
                    X_Clientes_Sem_Filial = False

                    Dim ds_validacao As New System.Data.DataSet
                    Dim x_Red_Icms_Dentro_UF As String = "0"
                    Dim x_NR_MARGEM_VALOR_AGREGADO As String = "0"
                    Dim x_Aliquota_Icms_Dentro_UF As String = "0"
                    Dim x_Aliquota_Icms_Dentro_UF_DIFAL As String = "0"
                    Dim x_Cod_Cliente_Fornecedor As String = ""
                    Select Case Variaveis.frm_Chamou
                        Case "frm_Compras_Ordem_Compra_Itens"
                            ' The supplier code is the last two characters of the header form's
                            ' supplier label.
                            x_Cod_Cliente_Fornecedor = Microsoft.VisualBasic.Right(frm_Compras_Ordem_Compra.lbl_Fornecedor.Text, 2)
                    End Select
                    Dim x_Insert As System.String = ""
                    X_Recordset = New ADODB.Recordset
                    X_Recordset.ActiveConnection = ConexaoBd.CnBanco
                    X_Recordset.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    For ii As Int64 = 0 To dgv_Pesquisa.RowCount - 1

                        ' A row is saved only when its quantity is numeric and above zero and its
                        ' replacement cost is numeric and above zero.
                        If IsNumeric(dgv_Pesquisa.Rows(ii).Cells("NR_QUANTIDADE_VENDA").Value) Then
                            If CDbl(dgv_Pesquisa.Rows(ii).Cells("NR_QUANTIDADE_VENDA").Value) > 0 Then
                                ' A blank or non-numeric cost skips the row instead of stopping
                                ' the remaining rows.
                                If IsNumeric(dgv_Pesquisa.Rows(ii).Cells("VL_CUSTO_REPOSICAO").Value) AndAlso CDbl(dgv_Pesquisa.Rows(ii).Cells("VL_CUSTO_REPOSICAO").Value) > 0 Then

                                    Select Case Variaveis.frm_Chamou
                                        Case "frm_Compras_Ordem_Compra_Itens"
                                            ' The order number is read again from the items form
                                            ' on every saved row.
                                            X_Ordem_Compra = frm_Compras_Ordem_Compra_Itens.ed_Ordem_Compra.Text
                                    End Select

                                    ' The flag is reset to False here and nothing in this method
                                    ' changes it, so the Case False branch below runs for every
                                    ' saved row.
                                    X_Clientes_Sem_Filial = False
                                    Select Case Variaveis.frm_Chamou
                                        Case "frm_Compras_Ordem_Compra_Itens"
                                            ' Called with the branch, the material and the
                                            ' supplier code before the row is written.
                                            Get_Grade_Tributaria(Me, "", frm_Compras_Ordem_Compra.txt_Filial.Text, dgv_Pesquisa.Rows(ii).Cells("CD_MATERIAL").Value, x_Cod_Cliente_Fornecedor, False, 0, 0)
                                    End Select

                                    st_Pesquisa.Text = "Aguarde... Iniciando Gravação."
                                    System.Windows.Forms.Application.DoEvents()
                                    ' The one recordset is reused for every row, so it is closed
                                    ' before it is reopened on the same order.
                                    If X_Recordset.State = 1 Then X_Recordset.Close()
                                    ' CLng throws on a blank or non-numeric order number; the
                                    ' Catch then handles it, and rows already saved stay saved.
                                    x_Insert = "SELECT * FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS WHERE (CD_ORDEM_COMPRA = " & CLng(X_Ordem_Compra) & ")"
                                    X_Recordset.Open(x_Insert, Type.Missing, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                                    x_Insert = ""

                                    X_Recordset.AddNew()

                                    Dim X_Codigo_Item As String
                                    ' The item code comes from Busca_MaxItem, which is filtered to
                                    ' this order's CD_ITEM values.
                                    X_Codigo_Item = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_ORDEM_COMPRA_ITENS", "CD_ORDEM_COMPRA = " & CLng(X_Ordem_Compra))

                                    X_Recordset.Fields("CD_USUARIO").Value = Codigo_Usuario
                                    X_Recordset.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                    X_Recordset.Fields("CD_ORDEM_COMPRA").Value = X_Ordem_Compra
                                    X_Recordset.Fields("CD_ITEM").Value = X_Codigo_Item
                                    X_Recordset.Fields("CD_MATERIAL").Value = dgv_Pesquisa.Rows(ii).Cells("CD_MATERIAL").Value
                                    X_Recordset.Fields("DS_MATERIAL").Value = dgv_Pesquisa.Rows(ii).Cells("DS_MATERIAL_NF").Value
                                    X_Recordset.Fields("DS_UNIDADE").Value = dgv_Pesquisa.Rows(ii).Cells("DS_ABREVIATURA").Value
                                    X_Recordset.Fields("NR_QUANTIDADE").Value = CDbl(dgv_Pesquisa.Rows(ii).Cells("NR_QUANTIDADE_VENDA").Value)
                                    X_Recordset.Fields("VL_UNITARIO").Value = CDbl(dgv_Pesquisa.Rows(ii).Cells("VL_CUSTO_REPOSICAO").Value)
                                    ' The total is cost times quantity; for example, a cost of
                                    ' 12.50 and a quantity of 3 give 37.5.
                                    X_Recordset.Fields("VL_TOTAL").Value = (CDbl(dgv_Pesquisa.Rows(ii).Cells("VL_CUSTO_REPOSICAO").Value) * CDbl(dgv_Pesquisa.Rows(ii).Cells("NR_QUANTIDADE_VENDA").Value))

                                    'GRAVA ALÍQUOTAS
                                    Select Case X_Clientes_Sem_Filial
                                        Case False
                                            frm_Principal.st_Status.Text = "Aguarde... Buscando Alíquota ICMS."
                                            System.Windows.Forms.Application.DoEvents()
                                            ' The grid's in-state ICMS rate is the starting value
                                            ' handed to Get_Aliquota_ICMS.
                                            x_Aliquota_Icms_Dentro_UF = CDbl(dgv_Pesquisa.Rows(ii).Cells("AL_ICMS_DENTRO_UF").Value)

                                            Select Case Variaveis.frm_Chamou
                                                Case "frm_Compras_Ordem_Compra_Itens"
                                                    Get_Aliquota_ICMS(X_Ordem_Compra, dgv_Pesquisa.Rows(ii).Cells("CD_MATERIAL").Value, frm_Compras_Ordem_Compra_Itens.ed_Fornecedor.Text, x_Aliquota_Icms_Dentro_UF)
                                            End Select
                                    End Select

                                    ' A non-numeric rate falls back to "0", so CDbl on the next
                                    ' line cannot fail.
                                    If Not IsNumeric(x_Aliquota_Icms_Dentro_UF) Then x_Aliquota_Icms_Dentro_UF = "0"
                                    X_Recordset.Fields("AL_ICMS").Value = CDbl(x_Aliquota_Icms_Dentro_UF)
                                    ' The DIFAL rate, the margin and the reduction keep their "0"
                                    ' start values in this method, so these three fields are
                                    ' written as 0.
                                    X_Recordset.Fields("AL_ICMS_SUBST").Value = CDbl(x_Aliquota_Icms_Dentro_UF_DIFAL)
                                    X_Recordset.Fields("NR_MARGEM_SITUACAO_TRIBUTARIA").Value = CDbl(x_NR_MARGEM_VALOR_AGREGADO)
                                    X_Recordset.Fields("PR_REDUCAO").Value = CDbl(x_Red_Icms_Dentro_UF)
                                    X_Recordset.Fields("AL_IPI").Value = CDbl(dgv_Pesquisa.Rows(ii).Cells("AL_IPI").Value)

                                    X_Recordset.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                                    ' The row is committed before the stored procedure runs, so
                                    ' the procedure can find the new item.
                                    X_Recordset.Update()

                                    frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
                                    System.Windows.Forms.Application.DoEvents()

                                    Dim X_Comando As New ADODB.Command
                                    X_Comando.ActiveConnection = ConexaoBd.CnBanco
                                    X_Comando.CommandText = "SP_CALCULA_IMPOSTOS_COMPRAS_ORDEM_COMPRA"
                                    X_Comando.CommandType = ADODB.CommandTypeEnum.adCmdStoredProc
                                    ' Three inputs go in this order: the header form's lbl_Cod,
                                    ' the new item code and the material.
                                    For Each X_Valor As String In New String() {Convert.ToString(frm_Compras_Ordem_Compra.lbl_Cod.Text), Convert.ToString(X_Codigo_Item), Convert.ToString(dgv_Pesquisa.Rows(ii).Cells("CD_MATERIAL").Value)}
                                        ' The parameter size is at least 1, so an empty string
                                        ' still gets a valid declared length for adVarWChar.
                                        X_Comando.Parameters.Append(X_Comando.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, X_Valor.Length), X_Valor))
                                    Next
                                    X_Comando.Execute()

                                End If
                            End If
                        End If

                    Next ii

                    ' When the search did not come from typed report text, a TAB moves focus on
                    ' after saving.
                    If Not X_Pesquisa_Nome_Digitado Then SendKeys.Send("{TAB}")

            End Select

            If X_Fechar Then
                Me.Close()
            Else
                ' Clearing and replacing Ds_Pesquisa leaves the form open with no old results.
                Ds_Pesquisa.Clear()
                Ds_Pesquisa = Nothing
                Ds_Pesquisa = New System.Data.DataSet
            End If


        Catch ex As Exception
            ' State 1 is adStateOpen. A pending AddNew is cancelled only when the recordset is
            ' open and positioned on a record. Items already updated earlier are not rolled back.
            If X_Recordset IsNot Nothing AndAlso X_Recordset.State = 1 AndAlso Not X_Recordset.BOF AndAlso Not X_Recordset.EOF Then X_Recordset.CancelUpdate()
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Runs on every path, including the early exit when the grid is empty.
            Fechar_Recordset(X_Recordset)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current grid row's code and description into the calling report form.
    ''' </summary>
    Private Sub Selecionar_Relatorios()
        Try

            ' Only report forms take part, judged by their name prefix "frm_Rel_".
            If Mid(Variaveis.frm_Chamou, 1, 8) <> "frm_Rel_" Then Exit Sub

            ' The search goes three levels deep: top-level Panels, then GroupBoxes or Panels
            ' inside them, then their controls. A target nested any deeper is not found.
            For Each sControle In frm_Principal.ActiveMdiChild.Controls

                If TypeName(sControle) = "Panel" Then

                    For Each netControle In sControle.Controls
                        If TypeName(netControle) = "GroupBox" Or TypeName(netControle) = "Panel" Then
                            For Each srcControle In netControle.Controls
                                Select Case srcControle.Name
                                    Case txt_Relatorio
                                        srcControle.Text = Me.dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value
                                        ' Clears any error icon on the code control now that it
                                        ' holds a value.
                                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, srcControle, "", ErrorIconAlignment.MiddleLeft)
                                    Case lbl_Relatorio
                                        ' The description is taken from DS_MATERIAL here, while
                                        ' Selecionar saves DS_MATERIAL_NF.
                                        srcControle.Text = Me.dgv_Pesquisa.CurrentRow.Cells("DS_MATERIAL").Value
                                End Select
                            Next
                        End If
                    Next

                End If

            Next

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the codes of all selected rows into the report's code control, joined with
    ''' semicolons.
    ''' </summary>
    Private Sub Multi_Selecao_Relatorios()
        Try

            If Mid(Variaveis.frm_Chamou, 1, 8) <> "frm_Rel_" Then Exit Sub

            For Each sControle In frm_Principal.ActiveMdiChild.Controls
                If TypeName(sControle) = "Panel" Then
                    For Each netControle In sControle.Controls
                        If TypeName(netControle) = "GroupBox" Or TypeName(netControle) = "Panel" Then
                            For Each srcControle In netControle.Controls
                                Select Case srcControle.Name
                                    Case txt_Relatorio
                                        srcControle.Text = ""
                                        Dim i As Integer
                                        For i = 0 To dgv_Pesquisa.RowCount - 1
                                            If dgv_Pesquisa.Rows(i).Selected = True Then
                                                srcControle.Text = srcControle.Text & dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value & ";"
                                            End If
                                        Next i
                                        ' The last character, the trailing ";", is dropped; for
                                        ' selected rows with codes 10 and 25 the text becomes
                                        ' "10;25".
                                        srcControle.Text = Mid(srcControle.Text, 1, Len(srcControle.Text) - 1)
                                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, srcControle, "", ErrorIconAlignment.MiddleLeft)
                                    Case lbl_Relatorio
                                        ' A fixed label replaces the description, because several
                                        ' materials were chosen.
                                        srcControle.Text = "SELEÇÃO MULTIPLA"
                                End Select
                            Next
                        End If
                    Next
                End If
            Next

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Turns non-numeric text typed in the report's code control into a search by text on this
    ''' form.
    ''' </summary>
    Private Sub Get_Campo_Digitado_Relatorios()
        Try

            If Mid(Variaveis.frm_Chamou, 1, 8) <> "frm_Rel_" Then Exit Sub

            For Each sControle In frm_Principal.ActiveMdiChild.Controls

                If TypeName(sControle) = "Panel" Then
                    For Each netControle In sControle.Controls
                        If TypeName(netControle) = "GroupBox" Or TypeName(netControle) = "Panel" Then
                            For Each srcControle In netControle.Controls
                                If srcControle.Name = txt_Relatorio Then
                                    ' Numeric or blank text is left alone; only other text starts
                                    ' a text search.
                                    If Not IsNumeric(srcControle.Text) Then
                                        If Trim(srcControle.Text) <> "" Then
                                            X_Pesquisa_Nome_Digitado = True
                                            ' Both combos are set to index 1, and the typed text
                                            ' becomes the search text.
                                            cmb_Campos.SelectedIndex = 1
                                            cmb_Metodo.SelectedIndex = 1
                                            txt_Texto.Text = srcControle.Text
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                End If

            Next

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
