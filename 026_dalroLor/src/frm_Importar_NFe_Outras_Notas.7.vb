' Creates product records from the selected items of an imported NF-e grid, and handles the
' numeric item-type field that import needs. The button handler first checks the required fields
' and writes the supplier through Gravar_Fornecedor. It then walks the selected rows of
' dgv_Produtos and, for each one, creates any missing unit, the product and its supplier link with
' SQL run on CnBanco. Two things decide whether the grid's CD_MATERIAL becomes the internal
' product code or a new code comes from Busca_MaxItem: whether the supplier is the branch's own
' entity, and the utilizarCodigoInternoImportacaoXML flag. The txt_Tipo_Item handlers show the
' focus hint, filter keystrokes and open the search through btn_Tipo_Item_Click.
Partial Public Class frm_Importar_NFe_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole product registration in order: confirmation, field validation, supplier,
    ''' branch entity lookup, code compatibility check, then one pass over the selected grid rows,
    ''' and finally the result message.
    ''' </summary>
    Private Sub btn_Importar_Produtos_Click(sender As Object, e As EventArgs) Handles btn_Importar_Produtos.Click

        Try
            ' Answering No leaves before any status text, validation or database work happens.
            If MsgBox("Confirma Cadastrar Produtos?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status label repaint before the slower steps that follow; the same
            ' pair of lines is repeated before each database step.
            System.Windows.Forms.Application.DoEvents()

            ' An empty grid leaves silently, with the validation status text still showing.
            If dgv_Produtos.RowCount <= 0 Then
                Exit Sub
            End If

            ' Passes an empty message for three fields this import does not require, before the
            ' Verifica_ErrorProvider check further down.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

            ' Subgroup and item type are concatenated into the product INSERT, so they must hold
            ' numbers before any row is written.
            If Not IsNumeric(txt_SubGrupo.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo,
                                   "Código do SubGrupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Tipo_Item.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item,
                                   "Código do Tipo de Item é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' If any error is still set on the form, the user is warned and focus moves to the
            ' faulty field; nothing has been written yet.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            ' The Exit Sub paths after this point call Loading_Fim before leaving.
            Call Loading_Inicia(False)

            Dim Wl_CME_DUF As String = txt_CME_DUF.Text
            Dim Wl_CME_FUF As String = txt_CME_FUF.Text
            Dim Wl_Grade_Tributaria As String = txt_Grade_Tributaria.Text

            ' The optional codes are placed into the INSERT without quotes, so a non-numeric value
            ' becomes the literal text NULL. For example, an empty CME_DUF produces "NULL", while
            ' "12" is kept as 12.
            If Not IsNumeric(Wl_CME_DUF) Then
                Wl_CME_DUF = "NULL"
            End If

            If Not IsNumeric(Wl_CME_FUF) Then
                Wl_CME_FUF = "NULL"
            End If

            If Not IsNumeric(Wl_Grade_Tributaria) Then
                Wl_Grade_Tributaria = "NULL"
            End If

            Dim Wl_Codigo_Fornecedor As String = ""

            ' Gravar_Fornecedor receives the empty code variable. Whatever it holds afterwards is
            ' the supplier code that is compared and inserted below. A False result ends the
            ' import.
            If Not Gravar_Fornecedor(Wl_Codigo_Fornecedor) Then
                Call Loading_Fim(False)
                Exit Sub
            End If

            Dim Wl_Codigo_Unidade As String = ""
            Dim Wl_Codigo_Produto As String = ""
            Dim Wl_Codigo_Produto_Fornecedor As String = ""
            ' Read once before the loop and then incremented locally, so units created in one run
            ' get consecutive codes. If it returns "8", the first new unit gets 8 and the next
            ' gets 9.
            Dim Wl_Ultimo_Nr_Unidade As String = Busca_MaxItem("CD_UNIDADE", "TBL_MATERIAIS_UNIDADE", "")
            ' Reset to True at the end of each row, so a No answer to the duplicate-name question
            ' only affects the row where it was given.
            Dim Wl_Cadastra_Produto As Boolean = True
            Dim Wl_Codigo_Genero As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código Entidade Filial."
            System.Windows.Forms.Application.DoEvents()

            ' Looks up the entity code of the current company and branch, which is compared with
            ' the supplier code throughout the loop.
            Dim Wl_Codigo_Entidade_Filial = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, CStr(Me.Name), "CD_ENTIDADE", "TBL_EMPRESAS_FILIAIS",
                                                               "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            ' True only when the supplier is the branch's own entity and the internal-code option
            ' is on. In that mode the grid's CD_MATERIAL can become the internal product code.
            Dim Wl_Fornecedor_Entidade_Principal = (Wl_Codigo_Fornecedor = Wl_Codigo_Entidade_Filial) And utilizarCodigoInternoImportacaoXML

            Dim Wl_Quantidade_Codigo_Incompativel As Long = 0

            If Wl_Fornecedor_Entidade_Principal Then
                frm_Principal.st_Status.Text = "Aguarde... Validando Códigos dos Produtos."
                System.Windows.Forms.Application.DoEvents()

                ' Kept for the final message. It is only counted in this mode, so otherwise it
                ' stays 0.
                Wl_Quantidade_Codigo_Incompativel = Qtd_Produtos_Selecionados_Codigo_Incompativel()

                If Wl_Quantidade_Codigo_Incompativel > 0 Then
                    Call Loading_Fim(False)

                    ' The default button is No, so pressing Enter cancels instead of importing a
                    ' partial set.
                    If MsgBox("Existem Produtos com Código Incompatível com o Cadastro." & vbCrLf & vbCrLf & "Confirma Cadastrar Somente os Produtos com Código Compatível?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If

                    Call Loading_Inicia(False)
                End If
            End If

            Dim Wl_Contador_Produtos_Importados As Long = 0

            ' Every row is visited, but only the selected ones are processed.
            For i As Integer = 0 To dgv_Produtos.RowCount - 1
                If dgv_Produtos.Rows(i).Selected = True Then

                    If Wl_Fornecedor_Entidade_Principal Then
                        ' In internal-code mode, rows whose code is incompatible are skipped
                        ' before they are counted, so the import counter excludes them.
                        If Not Codigo_Material_Compativel(dgv_Produtos.Item("CD_MATERIAL", i).Value) Then
                            Continue For
                        End If
                    End If

                    Wl_Contador_Produtos_Importados += 1

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Unidade."
                    System.Windows.Forms.Application.DoEvents()

                    ' Units are matched on the first three characters of DS_UNIDADE with
                    ' apostrophes removed. That same value is stored as DS_ABREVIATURA when a unit
                    ' is created, so later rows with the same unit find it. For example, "UNID" is
                    ' looked up as "UNI".
                    Wl_Codigo_Unidade = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, CStr(Me.Name), "CD_UNIDADE", "TBL_MATERIAIS_UNIDADE",
                                                           "DS_ABREVIATURA = '" & Replace(Mid(dgv_Produtos.Item("DS_UNIDADE", i).Value, 1, 3), "'", "") & "'", "", "")

                    ' If no unit matches, the next local code is used and a new unit row is
                    ' inserted with it.
                    If Not IsNumeric(Wl_Codigo_Unidade) Then
                        Wl_Codigo_Unidade = Wl_Ultimo_Nr_Unidade
                        Wl_Ultimo_Nr_Unidade += 1

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Unidade."
                        System.Windows.Forms.Application.DoEvents()

                        ' The unit description keeps up to 30 characters and the abbreviation
                        ' keeps 3, both without apostrophes.
                        Dim Wl_SQL As String = "INSERT INTO DBO.TBL_MATERIAIS_UNIDADE " &
                                                    "(    CD_UNIDADE,          CD_USUARIO,             CD_USUARIOAT,            " &
                                                    "DS_UNIDADE,                                                                                      DS_ABREVIATURA,                                                                              DS_OBS)" &
                                                    "VALUES                                (" & Wl_Codigo_Unidade & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", '" &
                                                    Replace(Mid(dgv_Produtos.Item("DS_UNIDADE", i).Value, 1, 30), "'", "") & "','" &
                                                    Replace(Mid(dgv_Produtos.Item("DS_UNIDADE", i).Value, 1, 3), "'", "") & "', 'Cadastro Automático Importacao XML NFe')"
                        CnBanco.Execute(Wl_SQL)
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Produto."
                    System.Windows.Forms.Application.DoEvents()

                    ' This test uses only the code equality, not the option flag. When the
                    ' supplier is the branch entity and the code is compatible, the product is
                    ' looked up by code; in every other case it is looked up by description.
                    If (Wl_Codigo_Fornecedor = Wl_Codigo_Entidade_Filial) Then
                        If Codigo_Material_Compativel(dgv_Produtos.Item("CD_MATERIAL", i).Value) Then
                            Wl_Codigo_Produto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, CStr(Me.Name), "CD_MATERIAL", "TBL_MATERIAIS",
                            "CD_MATERIAL = " & dgv_Produtos.Item("CD_MATERIAL", i).Value, "", "")
                        Else
                            ' The description is matched in two forms: with apostrophes kept
                            ' (doubled inside the literal), and with them removed, as the product
                            ' INSERT stores it. For example, "D'AGUA" matches either "D'AGUA" or
                            ' "DAGUA".
                            Wl_Codigo_Produto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, CStr(Me.Name), "CD_MATERIAL", "TBL_MATERIAIS",
                            "DS_MATERIAL IN ('" & Replace(CStr(dgv_Produtos.Item("DS_MATERIAL", i).Value), "'", "''") & "', '" & Replace(CStr(dgv_Produtos.Item("DS_MATERIAL", i).Value), "'", "") & "')", "", "")
                        End If
                    Else
                        Wl_Codigo_Produto = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, CStr(Me.Name), "CD_MATERIAL", "TBL_MATERIAIS",
                        "DS_MATERIAL IN ('" & Replace(CStr(dgv_Produtos.Item("DS_MATERIAL", i).Value), "'", "''") & "', '" & Replace(CStr(dgv_Produtos.Item("DS_MATERIAL", i).Value), "'", "") & "')", "", "")
                    End If

                    ' When a product is found, the user decides. No keeps the existing product and
                    ' skips to the supplier-link branch; Yes creates another product under a new
                    ' code.
                    If IsNumeric(Wl_Codigo_Produto) Then
                        If MsgBox("Já Existe um Produto com o Nome: " & dgv_Produtos.Item("DS_MATERIAL", i).Value & vbCrLf & vbCrLf & "Confirma Novo Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                            Wl_Cadastra_Produto = False
                        End If
                    End If

                    If Wl_Cadastra_Produto = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Código Último Produto."
                        System.Windows.Forms.Application.DoEvents()

                        ' In internal-code mode with no existing product, the grid code is reused.
                        ' Otherwise Busca_MaxItem supplies a new code, which is also the case when
                        ' the user confirmed a duplicate name.
                        If Wl_Fornecedor_Entidade_Principal And Not IsNumeric(Wl_Codigo_Produto) Then
                            Wl_Codigo_Produto = Trim(Convert.ToString(dgv_Produtos.Item("CD_MATERIAL", i).Value))
                        Else
                            Wl_Codigo_Produto = Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Verificando Gênero."
                        System.Windows.Forms.Application.DoEvents()

                        ' The genre comes from the first two NCM digits. If TBL_MATERIAIS_GENERO
                        ' has no such row, "99" is used instead. For example, NCM "84713012" gives
                        ' "84" when that genre exists.
                        If Busca_Count("TBL_MATERIAIS_GENERO", "CD_GENERO = '" & Replace(Mid(Convert.ToString(dgv_Produtos.Item("CD_NCM_ITEM", i).Value), 1, 2), "'", "''") & "'") <= 0 Then
                            Wl_Codigo_Genero = "99"
                        Else
                            Wl_Codigo_Genero = Mid(dgv_Produtos.Item("CD_NCM_ITEM", i).Value, 1, 2)
                        End If

                        If Not (Trim(dgv_Produtos.Item("DS_MATERIAL", i).Value) = "") Then
                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados Produto Temporários."
                            System.Windows.Forms.Application.DoEvents()

                            ' Copies the grid description, which may have been edited, back to
                            ' this user's temporary item row identified by CD_ID.
                            CnBanco.Execute("UPDATE DBO.TMP_NFE_IMPORTAR_ITENS SET DS_MATERIAL = '" & Replace(CStr(dgv_Produtos.Item("DS_MATERIAL", i).Value), "'", "''") & "' WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ID = " & dgv_Produtos.Item("CD_ID", i).Value)
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Produto."
                        System.Windows.Forms.Application.DoEvents()

                        ' The product code also fills CD_REFERENCIA. AL_IPI comes from the grid
                        ' only when X_Importar_IPI_Cadastro_Produto is set, with any comma turned
                        ' into a dot: "5,5" becomes "5.5". Otherwise it is 0. The margin is parsed
                        ' and written in invariant culture. Descriptions keep 200 characters
                        ' without apostrophes. An empty XML barcode is stored as NULL.
                        Dim Wl_SQL As String = "INSERT INTO DBO.TBL_MATERIAIS " &
                                                "(    CD_ORIGEM,                                                       AL_IPI,                                                                                                                                       " &
                                                "CD_MATERIAL,          CD_REFERENCIA,        CD_USUARIO,             CD_USUARIOAT,           " &
                                                "CD_CME_DUF,          CD_CME_FUF,          CD_GRADE_TRIBUTARIA, CD_UNIDADE,           " &
                                                "DS_MATERIAL,                                                                                        " &
                                                "DS_MATERIAL_NF,                                                                                     " &
                                                "CD_NCM,                                                             CD_SUBGRUPO,                   CD_TIPO_ITEM,                    " &
                                                "CD_GENERO,       DT_ATUALIZACAO,  NR_SITTRIBUTARIA_ECF, NR_MARGEM_SITUACAO_TRIBUTARIA, CD_CODBARRA)" &
                                                "VALUES                        (" & CStr(CLng(dgv_Produtos.Item("CD_ORIGEM", i).Value)) & ", " &
                                                                                      IIf(X_Importar_IPI_Cadastro_Produto = True, Replace(CStr(CDbl(dgv_Produtos.Item("AL_IPI_ITEM", i).Value)), ",", "."), "0") & ", " &
                                                                                      Wl_Codigo_Produto & ", " &
                                                                                      Wl_Codigo_Produto & ", " &
                                                                                      Codigo_Usuario & ", " &
                                                                                      Codigo_Usuario & ", " &
                                                                                      Wl_CME_DUF & ", " &
                                                                                      Wl_CME_FUF & ", " &
                                                                                      Wl_Grade_Tributaria & ",   " &
                                                                                      Wl_Codigo_Unidade & ", '" &
                         Replace(Mid(dgv_Produtos.Item("DS_MATERIAL", i).Value, 1, 200), "'", "") & "', '" &
                         Replace(Mid(dgv_Produtos.Item("DS_MATERIAL", i).Value, 1, 200), "'", "") & "', '" &
                                                                                         Replace(Convert.ToString(dgv_Produtos.Item("CD_NCM_ITEM", i).Value), "'", "''") & "', " &
                                                                                         txt_SubGrupo.Text & ", '" &
                                                                                         txt_Tipo_Item.Text & "', '" &
                                                                                         Replace(Wl_Codigo_Genero, "'", "''") & "', GETDATE(),      'T',               " &
                                                                                         Double.Parse(Replace(Convert.ToString(dgv_Produtos.Item("NR_MARGEM_SITUACAO_TRIBUTARIA", i).Value), ",", "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture) & ", " &
                         If(String.IsNullOrEmpty(dgv_Produtos.Item("CD_CODBARRA_XML", i).Value), "NULL", "'" & Replace(CStr(dgv_Produtos.Item("CD_CODBARRA_XML", i).Value), "'", "''") & "'") & ")"

                        CnBanco.Execute(Wl_SQL)

                        ' Runs GravarMD5 on the row just inserted, identified by its CD_MATERIAL
                        ' filter, so it has to come after the INSERT.
                        GravarMD5(String.Format("CD_MATERIAL = {0}", Wl_Codigo_Produto), "TBL_MATERIAIS", "")

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Código Último Item Produto Fornecedor."
                        System.Windows.Forms.Application.DoEvents()

                        ' The supplier item number is taken per product, filtered by the new
                        ' CD_MATERIAL.
                        Wl_Codigo_Produto_Fornecedor = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & Wl_Codigo_Produto)

                        ' For an outside supplier, a link row stores the supplier's own code,
                        ' which is the grid CD_MATERIAL cut to 50 characters.
                        If Wl_Codigo_Fornecedor <> Wl_Codigo_Entidade_Filial Then
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Produto Fornecedor."
                            System.Windows.Forms.Application.DoEvents()

                            CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_FORNECEDOR " &
                             "(    CD_MATERIAL,          CD_FORNECEDOR,          CD_ITEM,                               CD_MATERIAL_FORNECEDOR,                                                         CD_USUARIO,             CD_USUARIOAT)" &
                             "VALUES                                   (" & Wl_Codigo_Produto & ", " &
                                                               Wl_Codigo_Fornecedor & ", " &
                                                               Wl_Codigo_Produto_Fornecedor & ", '" &
                                                               Replace(Mid(dgv_Produtos.Item("CD_MATERIAL", i).Value, 1, 50), "'", "''") & "', " &
                                                               Codigo_Usuario & ", " &
                                                               Codigo_Usuario & ")")
                        ElseIf Wl_Codigo_Fornecedor = Wl_Codigo_Entidade_Filial And utilizarCodigoInternoImportacaoXML = False Then
                            frm_Principal.st_Status.Text = "Aguarde... Gravando Produto Fornecedor."
                            System.Windows.Forms.Application.DoEvents()

                            ' When the supplier is the branch entity and the internal-code option
                            ' is off, a link row is still written. With the option on, no link is
                            ' written, because the grid code already is the internal code.
                            CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_FORNECEDOR " &
                             "(    CD_MATERIAL,          CD_FORNECEDOR,          CD_ITEM,                               CD_MATERIAL_FORNECEDOR,                                                         CD_USUARIO,             CD_USUARIOAT)" &
                             "VALUES                                   (" & Wl_Codigo_Produto & ", " &
                                                           Wl_Codigo_Fornecedor & ", " &
                                                           Wl_Codigo_Produto_Fornecedor & ", '" &
                                                           Replace(Mid(dgv_Produtos.Item("CD_MATERIAL", i).Value, 1, 50), "'", "''") & "', " &
                                                           Codigo_Usuario & ", " &
                                                           Codigo_Usuario & ")")
                        End If
                    Else
                        ' An existing product kept by the user only gets a link for an outside
                        ' supplier, and only when that product and supplier pair has no link yet,
                        ' so repeated imports do not duplicate links.
                        If Wl_Codigo_Fornecedor <> Wl_Codigo_Entidade_Filial Then
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Código Último Item Produto Fornecedor."
                            System.Windows.Forms.Application.DoEvents()

                            Wl_Codigo_Produto_Fornecedor = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & Wl_Codigo_Produto)

                            frm_Principal.st_Status.Text = "Aguarde... Verificando Produto Fornecedor."
                            System.Windows.Forms.Application.DoEvents()

                            If Busca_Count("TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & Wl_Codigo_Produto & " AND CD_FORNECEDOR = " & Wl_Codigo_Fornecedor) <= 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Produto Fornecedor."
                                System.Windows.Forms.Application.DoEvents()

                                CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_FORNECEDOR " &
                                "(    CD_MATERIAL,          CD_FORNECEDOR,          CD_ITEM,                              CD_MATERIAL_FORNECEDOR,                                                        CD_USUARIO,             CD_USUARIOAT)" &
                                "VALUES                                   (" & Wl_Codigo_Produto & ", " &
                                                                                  Wl_Codigo_Fornecedor & ", " &
                                                                                  Wl_Codigo_Produto_Fornecedor & ", '" &
                                                                                  Replace(Mid(dgv_Produtos.Item("CD_MATERIAL", i).Value, 1, 50), "'", "''") & "', " &
                                                                                  Codigo_Usuario & ", " &
                                                                                  Codigo_Usuario & ")")
                            End If
                        End If


                    End If

                    ' Cleared so that the next row's lookup result is not mistaken for this row's
                    ' product code.
                    Wl_Codigo_Produto = String.Empty

                    Wl_Cadastra_Produto = True
                End If
            Next

            Call Loading_Fim(False)

            ' Reports how many rows were processed and how many selected codes were incompatible
            ' in internal-code mode.
            Call Exibir_Mensagem_Resultado_Cadastro_Produtos(Wl_Contador_Produtos_Importados, Wl_Quantidade_Codigo_Incompativel)
        Catch ex As Exception
            ' Any exception ends the loop at the failing row. Statements already executed for
            ' earlier rows are not undone by this method.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Tipo_Item_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Tipo_Item.GotFocus
        ' Shows the field's hint text while it has focus; SemFocus below handles leaving the
        ' field.
        Call ComFocus(Me, txt_Tipo_Item, "Código do Tipo de Item.", 0)
    End Sub

    Private Sub txt_Tipo_Item_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Tipo_Item.LostFocus
        Call SemFocus(Me, txt_Tipo_Item, 1)
    End Sub

    Private Sub txt_Tipo_Item_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Tipo_Item.KeyDown
        Try

            ' The configured search key opens the same lookup as the item-type button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tipo_Item_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Tipo_Item_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Tipo_Item.KeyPress
        ' Numeros receives the typed character's code, and its result replaces the keystroke, so
        ' the filtering for this field is decided there.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
