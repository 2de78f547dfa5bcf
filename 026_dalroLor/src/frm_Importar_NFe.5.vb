' Checks, before an import, that the items of the NF-e rows ticked in dgv_Pesquisa can be matched
' to system materials, and lets a button start the product import. Validar_Produtos reads each
' ticked key's items for the current user from TMP_NFE_IMPORTAR_ITENS. For an item with no numeric
' linked material, it looks up the supplier's material code, skipping this when the supplier is
' the branch's own entity or utilizarCodigoInternoImportacaoXML is set. Unmatched items are
' gathered into a text grouped under supplier headers and shown in a validation form, and the
' function then returns False.
Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    Private Function Validar_Produtos() As Boolean

        Dim Validacao_OK As Boolean = True
        Try
            Dim oAdmRs As New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient}
            Dim vSQL As String = ""
            Dim Nr_Chave_NFe As String = ""
            Dim Codigo_Fornecedor As String = "1"
            Dim Codigo_Filial_NF_Entrada As String = ""
            Dim Cd_Produtos_Nao_Cadastrados As String = ""
            Dim Fornecedor_Cabecalho As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Entidade Filial"
            Application.DoEvents()
            ' Entity code of the current branch; items whose supplier equals it come from the
            ' company's own branch and skip the supplier lookup.
            Codigo_Filial_NF_Entrada = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            ' Commits a pending checkbox edit so X_IMPORTAR holds the user's latest tick before
            ' the rows are read.
            dgv_Pesquisa.EndEdit()

            For Contador As Long = 0 To dgv_Pesquisa.RowCount - 1

                ' A row whose checkbox was never set holds DBNull and counts as not ticked.
                If Not IsDBNull(dgv_Pesquisa.Rows(Contador).Cells!X_IMPORTAR.Value) Then

                    If dgv_Pesquisa.Rows(Contador).Cells!X_IMPORTAR.Value Then

                        Nr_Chave_NFe = CType(dgv_Pesquisa.Rows(Contador).Cells!NR_CHAVE_NFE.Value, String)

                        With oAdmRs

                            ' State 1 means open; the one recordset is reused for every ticked
                            ' key, so it is closed before each new query.
                            If .State = 1 Then .Close()
                            ' Single quotes in the key are doubled so it stays inside the SQL
                            ' literal.
                            vSQL = "SELECT * FROM DBO.TMP_NFE_IMPORTAR_ITENS WHERE NR_CHAVE_NFE = '" & Replace(Nr_Chave_NFe, "'", "''") & "' AND CD_USUARIO = " & Codigo_Usuario & " ORDER BY CD_ID"
                            Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, oAdmRs, vSQL)
                            vSQL = String.Empty

                            ' RecordCount is usable here because the cursor is client-side.
                            If oAdmRs.RecordCount > 0 Then

                                Do While Not .EOF

                                    Codigo_Fornecedor = .Fields!CD_FORNECEDOR.Value.ToString()

                                    If Not IsNumeric(.Fields!CD_MATERIAL_VINCULADO.Value) AndAlso (Codigo_Fornecedor <> Codigo_Filial_NF_Entrada And Not utilizarCodigoInternoImportacaoXML) Then

                                        ' CONSULTA NA TABELA DE MATERIAIS DO FORNECEDOR
                                        frm_Principal.st_Status.Text = "Aguarde... Buscando Cód. Produto no Sistema: " & .Fields!CD_MATERIAL.Value
                                        Application.DoEvents()

                                        ' Items with an empty supplier code get no lookup and are
                                        ' never listed.
                                        If Codigo_Fornecedor <> "" Then
                                            If Not IsNumeric(Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL_FORNECEDOR = '" & Replace(.Fields!CD_MATERIAL.Value.ToString(), "'", "''") & "' AND CD_FORNECEDOR = " & Codigo_Fornecedor, "", "")) Then

                                                ' A header is written when the supplier differs from the
                                                ' one whose header was written last and the item is not
                                                ' yet listed, so items always follow their own supplier.
                                                If Codigo_Fornecedor <> Fornecedor_Cabecalho AndAlso Cd_Produtos_Nao_Cadastrados.IndexOf(String.Format("{0,-11}", .Fields!CD_MATERIAL.Value & ": ") & .Fields!DS_MATERIAL.Value) < 0 Then
                                                    Fornecedor_Cabecalho = Codigo_Fornecedor
                                                    Cd_Produtos_Nao_Cadastrados &= vbNewLine & "******************************************************************************" & vbNewLine
                                                    Cd_Produtos_Nao_Cadastrados &= "PRODUTOS NÃO CONFIGURADOS PARA O FORNECEDOR: " & Codigo_Fornecedor & vbNewLine
                                                    Cd_Produtos_Nao_Cadastrados &= "******************************************************************************" & vbNewLine
                                                End If

                                                ' Duplicates are found by searching the text built
                                                ' so far. Worked example: code 123 gives "123: "
                                                ' padded to 11 characters, so the entry reads "123:
                                                ' " followed by the description; codes of 10 or more
                                                ' characters get no padding.
                                                If Cd_Produtos_Nao_Cadastrados.IndexOf(String.Format("{0,-11}", .Fields!CD_MATERIAL.Value & ": ") & .Fields!DS_MATERIAL.Value) < 0 Then
                                                    Cd_Produtos_Nao_Cadastrados = Cd_Produtos_Nao_Cadastrados & String.Format("{0,-11}", .Fields!CD_MATERIAL.Value & ": ") & .Fields!DS_MATERIAL.Value & vbNewLine
                                                End If

                                            End If
                                        End If

                                    End If
                                    .MoveNext()
                                Loop

                            End If

                        End With

                    End If

                End If

            Next

            ' The recordset stays open after the last key and is closed only here.
            If oAdmRs.State = 1 Then oAdmRs.Close()
            oAdmRs = Nothing

            ' ***************** MENSAGEM COM OS PRODUTOS NÃO CADASTRADOS *****************
            If Trim(Cd_Produtos_Nao_Cadastrados) <> "" Then
                MsgBox("Existem Produtos não Configurados nos Fornecedores!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' The list goes into txt_DescCampo just before frm_Validacao_Importacao_Produtos
                ' is shown.
                txt_DescCampo = Cd_Produtos_Nao_Cadastrados
                Validacao_OK = False
                Centra_Pesquisa_Sem_Maximizar(frm_Validacao_Importacao_Produtos)
                Loading_Fim(False)
            End If
            ' ********** FIM *************************

            Return Validacao_OK
        Catch ex As Exception
            ' After the error is handled, the function ends without a Return and yields False, the
            ' Boolean default.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

#Region "Movimentação e Acesso"

    ''' <summary>
    ''' The button calls Importar_Produtos directly; Validar_Produtos is not called here.
    ''' </summary>
    Private Sub btn_Importar_Produtos_Click(sender As Object, e As EventArgs) Handles btn_Importar_Produtos.Click
        Importar_Produtos()
    End Sub

#End Region

End Class
