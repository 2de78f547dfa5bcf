' Registers the products of an imported NF-e in the product tables, one per selected grid row, and
' links each to the invoice's supplier. The click handler first secures a supplier. Then, for each
' row, it decides whether to create a new product or only link an existing one, based on a manual
' link in the grid, a code match for branch imports, or a description match the user confirms. New
' products get a unit (created when missing), a material code, a genre taken from the NCM, an
' optional barcode and a supplier link. All values reach SQL as concatenated text, quoted by
' TextoSql or checked by NumeroSql.
Imports System.Text
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD
Partial Public Class frm_Importar_NFe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks dgv_Produtos.SelectedRows and writes TBL_MATERIAIS_UNIDADE, TBL_MATERIAIS,
    ''' TBL_MATERIAIS_FORNECEDOR and the TMP_NFE_IMPORTAR_ITENS temp rows. Any exception, including
    ''' a FormatException from NumeroSql on a bad cell, stops the remaining rows and is handed to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub btn_Importar_Produtos_Click(sender As Object, e As EventArgs) Handles btn_Importar_Produtos.Click
        Try

            ' Nothing is written and the loading indicator is never started when validation fails.
            If Not ValidarImportacaoProduto() Then Exit Sub

            Procedures.Loading_Inicia(False)

            Dim X_CD_CODBARRA As String = ""
            ' The literal text NULL is used when the box is not numeric. It is later concatenated
            ' unquoted into both TBL_MATERIAIS inserts, so the column receives SQL NULL. The same
            ' applies to the CME FUF and tax grade values.
            Dim X_CD_CME_DUF As String = If(IsNumeric(txt_CME_DUF.Text), txt_CME_DUF.Text, "NULL")
            Dim X_CD_CME_FUF As String = If(IsNumeric(txt_CME_FUF.Text), txt_CME_FUF.Text, "NULL")
            ' Entity code of the current company and branch. When the supplier equals it, the
            ' invoice comes from a branch of the same company, which changes the material lookup,
            ' the material code and whether a supplier link is written.
            Dim X_CFOP_Referencia_Empresa As String = Funcoes.retornarValorConsulta(Of String)($"SELECT CD_ENTIDADE FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial} AND CD_EMPRESA = {Codigo_Empresa}", "", False)
            Dim X_CD_FORNECEDOR As String = ""
            Dim X_cd_item_fornecedor As String = ""
            Dim X_CD_GRADE_TRIBUTARIA As String = If(IsNumeric(txt_Grade_Tributaria.Text), txt_Grade_Tributaria.Text, "NULL")
            Dim X_CD_IDENTIFICACAO_IMPORTACAO As String
            Dim X_DS_OBS As String = ""
            Dim X_CD_MATERIAL_X As String = ""
            ' Used directly as the code of the next unit to create and incremented locally after
            ' each use. Two new units in one run therefore get consecutive codes without querying
            ' again.
            Dim X_CD_MAX_UNIDADE As Long = Funcoes.Busca_MaxItem("CD_UNIDADE", "TBL_MATERIAIS_UNIDADE", "")
            Dim X_CD_UNIDADE As Long
            Dim X_Importar_Produto As Boolean
            Dim Lbl_Controla_Armamentos As Boolean = False

            ' X_CD_FORNECEDOR is compared with the company entity code in every row below. Without a
            ' supplier nothing is registered.
            If Not Gravar_Fornecedor(X_CD_FORNECEDOR) Then
                Procedures.Loading_Fim(False)
                Exit Sub
            End If

            ' Each selected row is handled on its own. Per-row state (reduction, ICMS, main
            ' supplier, import flag) is reset at the top, and the material code and armament flag
            ' are reset at the bottom.
            For Row = 0 To dgv_Produtos.SelectedRows.Count - 1

                Dim X_PR_Redutor As String = "0"
                Dim X_AL_ICMS As String = "0"
                Cod_Fornecedor_Principal = ""
                X_Importar_Produto = True

                frm_Principal.st_Status.Text = "Aguarde... Buscando Código do Produto."
                Application.DoEvents()

                ' Verifica se o Código do produto é permitido para Importação. 
                X_CD_MATERIAL_X = If(IsDBNull(dgv_Produtos.SelectedRows(Row).Cells("CD_MATERIAL_VINCULADO").Value), vbNullString, dgv_Produtos.SelectedRows(Row).Cells("CD_MATERIAL_VINCULADO").Value)
                ' A numeric linked code means the row keeps that existing material. Only the
                ' supplier link is added, in the Else branch further down.
                If IsNumeric(X_CD_MATERIAL_X) Then

                    ' Há uma seleção manual de produtos na Tela de Vinculação de Produtos.
                    X_Importar_Produto = False

                Else

                    ' When the supplier is this company's own entity, the product is matched by
                    ' code. Otherwise it is matched by exact description, as typed (quotes doubled)
                    ' or as an import stores it (quotes removed).
                    If X_CD_FORNECEDOR = X_CFOP_Referencia_Empresa Then

                        ' Caso Importação de Filial
                        X_CD_MATERIAL_X = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & NumeroSql(dgv_Produtos.SelectedRows(Row).Cells("CD_MATERIAL").Value), "", "")

                    Else

                        ' Caso Importação de Fornecedor  
                        X_CD_MATERIAL_X = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS", "DS_MATERIAL IN ('" & Replace(Convert.ToString(dgv_Produtos.SelectedRows(Row).Cells("DS_MATERIAL").Value), "'", "''") & "', '" & Replace(Convert.ToString(dgv_Produtos.SelectedRows(Row).Cells("DS_MATERIAL").Value), "'", "") & "')", "", "")

                    End If

                    ' A numeric result means an existing material matched. Answering Yes keeps
                    ' X_Importar_Produto True and registers a new product anyway. In that case
                    ' X_PR_Redutor and X_AL_ICMS stay "0", because they are only filled in the
                    ' no-match branch.
                    If IsNumeric(X_CD_MATERIAL_X) Then

                        ' DefaultButton2 makes No, which links the existing code to the supplier,
                        ' the choice taken by pressing Enter.
                        If MsgBox("Já Existe um Produto com o Nome: " & dgv_Produtos.SelectedRows(Row).Cells("DS_MATERIAL").Value & vbNewLine & vbNewLine & "Confirma Novo Cadastro?" & vbNewLine & vbNewLine & "Sim - Cadastra Novo Produto." & vbNewLine & "Não - Vincular Código do Produto ao Fornecedor.", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then

                            X_Importar_Produto = False

                        End If

                    Else

                        ' Caso Produto Novo 
                        If Not dgv_Produtos.SelectedRows(Row).Cells("PR_REDUCAO").Value Is Nothing AndAlso Not IsDBNull(dgv_Produtos.SelectedRows(Row).Cells("PR_REDUCAO").Value) Then
                            ' NumeroSql turns a decimal comma into a dot, so a reduction of
                            ' "33,33" is written to SQL as 33.33.
                            X_PR_Redutor = NumeroSql(dgv_Produtos.SelectedRows(Row).Cells("PR_REDUCAO").Value)
                        End If

                        ' A positive ICMS rate typed on the form overrides the rate in the XML
                        ' row. For example, "18,5" becomes 18.5. Otherwise the row's AL_ICMS is
                        ' used, or "0" when that cell is empty.
                        If IsNumeric(txt_PrICMS_DUF.Text) AndAlso CDec(txt_PrICMS_DUF.Text) > 0 Then
                            X_AL_ICMS = Replace(txt_PrICMS_DUF.Text, ",", ".")
                        Else
                            X_AL_ICMS = If(Not dgv_Produtos.SelectedRows(Row).Cells("AL_ICMS").Value Is Nothing AndAlso Not IsDBNull(dgv_Produtos.SelectedRows(Row).Cells("AL_ICMS").Value), NumeroSql(dgv_Produtos.SelectedRows(Row).Cells("AL_ICMS").Value), X_AL_ICMS)
                        End If

                    End If

                End If

                ' Reached for rows with no match, or when the user chose to register a new product
                ' despite a match. In this branch X_CD_MATERIAL_X is replaced by a fresh code
                ' below.
                If X_Importar_Produto Then

                    ' Carrega o Código de Identificação do Produto.
                    X_CD_IDENTIFICACAO_IMPORTACAO = BuscarCodigoIdentificacaoImportacaoProduto(dgv_Produtos.SelectedRows(Row).Cells("CD_MATERIAL").Value)

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Unidade."
                    Application.DoEvents()

                    ' Units are matched by the first three characters of the XML unit text, with
                    ' quotes removed. 0 means no match. The abbreviation inserted for a new unit
                    ' is built the same way, so later rows with the same unit text find it.
                    X_CD_UNIDADE = Funcoes.retornarValorConsulta(Of Long)($"SELECT CD_UNIDADE FROM TBL_MATERIAIS_UNIDADE WHERE DS_ABREVIATURA = '{Replace(Mid(dgv_Produtos.SelectedRows(Row).Cells("DS_UNIDADE").Value, 1, 3), "'", "")}'", 0, False)

                    ' Caso Existe um Item Importado com Vinculação de Amarmamento
                    If Funcoes.Busca_Count("TMP_NFE_IMPORTAR_ARMAMENTO", "DS_CODIGO_MATERIAL_FORNECEDOR LIKE '" & Replace(CStr(dgv_Produtos.SelectedRows(Row).Cells("CD_MATERIAL").Value), "'", "''") & "' AND CD_USUARIO =" & Codigo_Usuario) > 0 Then

                        ' The flag is only raised in this new-product branch. Rows that are only
                        ' linked to the supplier never mark the material for armament control.
                        Lbl_Controla_Armamentos = True

                    End If

                    ' Verifica Existe um Registro com o Nome informado, caso Não, cadastra uma nova Unidade. 
                    If X_CD_UNIDADE = 0 Then

                        Dim _StrBuilder = New StringBuilder

                        ' The new unit takes the counter value, and the counter moves on for the
                        ' next unit created in this run.
                        X_CD_UNIDADE = X_CD_MAX_UNIDADE

                        X_CD_MAX_UNIDADE = X_CD_MAX_UNIDADE + 1

                        ' Grava Novo Cadastro de Unidade do Produto
                        _StrBuilder.Append("INSERT INTO DBO.TBL_MATERIAIS_UNIDADE ( ")
                        _StrBuilder.Append("       CD_UNIDADE, CD_USUARIO, CD_USUARIOAT, DS_UNIDADE, ")
                        _StrBuilder.Append("       DS_ABREVIATURA, DS_OBS ")
                        _StrBuilder.Append("       ) ")
                        _StrBuilder.Append("VALUES ( ")
                        ' The description keeps up to 30 characters and the abbreviation 3, both
                        ' with single quotes removed rather than doubled.
                        _StrBuilder.Append($"          {X_CD_UNIDADE}, {Codigo_Usuario}, {Codigo_Usuario}, '{Replace(Mid(dgv_Produtos.SelectedRows(Row).Cells("DS_UNIDADE").Value, 1, 30), "'", "")}', ")
                        _StrBuilder.Append($"          '{Replace(Mid(dgv_Produtos.SelectedRows(Row).Cells("DS_UNIDADE").Value, 1, 3), "'", "")}', 'Cadastro Automático Importacao XML NFe' ")
                        _StrBuilder.Append("       ) ")


                        frm_Principal.st_Status.Text = "Aguarde... Gravando Unidade."

                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute(_StrBuilder.ToString())

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código Último Produto."

                    Application.DoEvents()

                    ' Alterado para Utilizar o mesmo Codigo quando estiver Importando uma Filial.
                    If X_CD_FORNECEDOR = X_CFOP_Referencia_Empresa And utilizarCodigoInternoImportacaoXML Then
                        ' Utiliza o Mesmo Código da Filial 
                        X_CD_MATERIAL_X = NumeroSql(dgv_Produtos.SelectedRows(Row).Cells("CD_MATERIAL").Value)

                    Else
                        ' For branch imports with utilizarCodigoInternoImportacaoXML set, the
                        ' source's own code is kept, and NumeroSql throws if that code is not
                        ' numeric. In every other case the code comes from Busca_MaxItem on
                        ' TBL_MATERIAIS.
                        X_CD_MATERIAL_X = Funcoes.Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Gênero."

                    Application.DoEvents()

                    ' The genre is the first two digits of the NCM, for example "22" from
                    ' "22030000", but only when TBL_MATERIAIS_GENERO has that code. Otherwise "99"
                    ' is stored in CD_GENERO.
                    If Funcoes.Busca_Count("TBL_MATERIAIS_GENERO", "CD_GENERO = '" & TextoSql(Mid(dgv_Produtos.SelectedRows(Row).Cells("CD_NCM_ITEM").Value, 1, 2)) & "'") <= 0 Then
                        X_cd_item_fornecedor = "99"
                    Else
                        X_cd_item_fornecedor = Mid(dgv_Produtos.SelectedRows(Row).Cells("CD_NCM_ITEM").Value, 1, 2)
                    End If

                    ' Alterado para Aceitar somente Códigos de Barras existentes nos XML. 
                    X_CD_CODBARRA = ""

                    ' A barcode from the XML wins when importing barcodes is enabled and the cell
                    ' is not DBNull. Otherwise a code may be generated from the material code.
                    ' When neither case applies, CD_CODBARRA is written as NULL.
                    If X_Importar_Codigo_Barras AndAlso Not IsDBNull(dgv_Produtos.SelectedRows(Row).Cells("CD_CODBARRA_XML").Value) Then

                        ' Carrega o Último código de Barras do Item Do Fornecedor quando o mesmo Existir no Arquivo.
                        X_CD_CODBARRA = dgv_Produtos.SelectedRows(Row).Cells("CD_CODBARRA_XML").Value

                    ElseIf X_Gera_Codigo_Barras_Produtos_Novos Then

                        If Trim(Variaveis.Nr_Prefixo_Codigo_Barras) <> "" Then

                            ' Codes above 999999999 get no generated barcode.
                            If Variaveis.Nr_Prefixo_Codigo_Barras > 0 AndAlso X_CD_MATERIAL_X <= 999999999 Then

                                ' The whole material code follows the prefix, zero-padded to at
                                ' least three digits: code 42 gives "042" and code 12345 gives
                                ' "12345". The check digit is then appended.
                                X_CD_CODBARRA = Variaveis.Nr_Prefixo_Codigo_Barras & Format(CDbl(X_CD_MATERIAL_X), "000")
                                X_CD_CODBARRA = X_CD_CODBARRA & Funcoes.EAN13_DV(X_CD_CODBARRA)

                            End If

                        Else

                            If X_CD_MATERIAL_X <= 999999999 AndAlso Trim(X_CD_CODBARRA) = "" Then

                                ' Without a prefix, "789" is followed by the material code padded
                                ' to nine digits. Material 42 gives "789000000042", and the check
                                ' digit from EAN13_DV completes the 13 digits.
                                X_CD_CODBARRA = "789" & Format(CDbl(X_CD_MATERIAL_X), "000000000")
                                X_CD_CODBARRA = X_CD_CODBARRA & Funcoes.EAN13_DV(X_CD_CODBARRA)

                            End If

                        End If

                    End If

                    ' Carrega Código do Fornecedor 
                    If IsNumeric(txt_Fornecedor.Text) Then Cod_Fornecedor_Principal = txt_Fornecedor.Text

                    ' Atualiza Descri1 do Produto.
                    If Not Trim(dgv_Produtos.SelectedRows(Row).Cells("DS_MATERIAL").Value) = "" Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados Produto Temporários."

                        Application.DoEvents()

                        ' Writes the grid's current description back to this user's temp item,
                        ' identified by CD_ID. The temp row is only touched when the description
                        ' is not blank.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_NFE_IMPORTAR_ITENS SET DS_MATERIAL = '" & Replace(CStr(dgv_Produtos.SelectedRows(Row).Cells("DS_MATERIAL").Value), "'", "''") & "' WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ID = " & dgv_Produtos.SelectedRows(Row).Cells("CD_ID").Value)

                    End If

                    ' Grava Produto e Produto Fornecedor
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Produto."

                    Application.DoEvents()

                    ' The insert variant depends on whether a supplier code was typed on the form.
                    ' The variant with a supplier takes AL_ICMS_DENTRO_UF straight from
                    ' txt_PrICMS_DUF and leaves NR_PERCENTUAL_RED_ICMS out. The other variant uses
                    ' X_PR_Redutor and X_AL_ICMS.
                    If IsNumeric(Cod_Fornecedor_Principal) Then

                        ' CD_REFERENCIA repeats the material code. DS_MATERIAL and DS_MATERIAL_NF
                        ' keep 200 characters with quotes removed, which is the form the
                        ' description lookup's quote-removed variant matches on later imports.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS (  CD_ORIGEM,                                                      CD_FORNECEDOR,                    CD_MATERIAL,          CD_CODBARRA,                                                         CD_REFERENCIA,        CD_IDENTIFICACAO,            CD_USUARIO,             CD_USUARIOAT,           CD_CME_DUF,          CD_CME_FUF,          CD_GRADE_TRIBUTARIA, CD_UNIDADE,           DS_MATERIAL,                                                                                       DS_MATERIAL_NF,                                                                                     CD_NCM,                                                             CD_SUBGRUPO,                   CD_TIPO_ITEM,                    CD_GENERO,            DT_ATUALIZACAO, AL_ICMS_DENTRO_UF,                                       NR_SITTRIBUTARIA_ECF,                              NR_MARGEM_SITUACAO_TRIBUTARIA)" + _
                                    "VALUES                        (" & NumeroSql(dgv_Produtos.SelectedRows(Row).Cells("CD_ORIGEM").Value) & "," & Cod_Fornecedor_Principal & ", " & X_CD_MATERIAL_X & ", " & IIf(Trim(X_CD_CODBARRA) <> "", "'" & TextoSql(X_CD_CODBARRA) & "'", "NULL") & ", " & X_CD_MATERIAL_X & ", '" & TextoSql(X_CD_IDENTIFICACAO_IMPORTACAO) & "', " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & X_CD_CME_DUF & ", " & X_CD_CME_FUF & ", " & X_CD_GRADE_TRIBUTARIA & ",   " & X_CD_UNIDADE & ", '" & Replace(Mid(dgv_Produtos.SelectedRows(Row).Cells("DS_MATERIAL").Value, 1, 200), "'", "") & "', '" & Replace(Mid(dgv_Produtos.SelectedRows(Row).Cells("DS_MATERIAL").Value, 1, 200), "'", "") & "', '" & TextoSql(dgv_Produtos.SelectedRows(Row).Cells("CD_NCM_ITEM").Value) & "', " & NumeroSql(txt_SubGrupo.Text) & ", '" & TextoSql(txt_Tipo_Item.Text) & "', '" & TextoSql(X_cd_item_fornecedor) & "', GETDATE(),      " & Replace(CDbl(txt_PrICMS_DUF.Text), ",", ".") & ", '" & TextoSql(Mid(cmb_SitTributariaECF.Text, 1, 1)) & "', " & NumeroSql(dgv_Produtos.SelectedRows(Row).Cells("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) & ")")

                    Else

                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS (  CD_ORIGEM,                                                       CD_MATERIAL,          CD_CODBARRA,                                                         CD_REFERENCIA,         CD_IDENTIFICACAO,           CD_USUARIO,             CD_USUARIOAT,           CD_CME_DUF,          CD_CME_FUF,          CD_GRADE_TRIBUTARIA, CD_UNIDADE,           DS_MATERIAL,                                                                                        DS_MATERIAL_NF,                                                                                     CD_NCM,                                                             CD_SUBGRUPO,                   CD_TIPO_ITEM,                    CD_GENERO,         DT_ATUALIZACAO,                                         NR_SITTRIBUTARIA_ECF,                           NR_MARGEM_SITUACAO_TRIBUTARIA,                           NR_PERCENTUAL_RED_ICMS,                           AL_ICMS_DENTRO_UF)" + _
                                    "VALUES                        (" & NumeroSql(dgv_Produtos.SelectedRows(Row).Cells("CD_ORIGEM").Value) & ", " & X_CD_MATERIAL_X & ", " & IIf(Trim(X_CD_CODBARRA) <> "", "'" & TextoSql(X_CD_CODBARRA) & "'", "NULL") & ", " & X_CD_MATERIAL_X & ", '" & TextoSql(X_CD_IDENTIFICACAO_IMPORTACAO) & "', " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & X_CD_CME_DUF & ", " & X_CD_CME_FUF & ", " & X_CD_GRADE_TRIBUTARIA & ",   " & X_CD_UNIDADE & ", '" & Replace(Mid(dgv_Produtos.SelectedRows(Row).Cells("DS_MATERIAL").Value, 1, 200), "'", "") & "', '" & Replace(Mid(dgv_Produtos.SelectedRows(Row).Cells("DS_MATERIAL").Value, 1, 200), "'", "") & "', '" & TextoSql(dgv_Produtos.SelectedRows(Row).Cells("CD_NCM_ITEM").Value) & "', " & NumeroSql(txt_SubGrupo.Text) & ", '" & TextoSql(txt_Tipo_Item.Text) & "', '" & TextoSql(X_cd_item_fornecedor) & "', GETDATE(), '" & TextoSql(Mid(cmb_SitTributariaECF.Text, 1, 1)) & "'," & NumeroSql(dgv_Produtos.SelectedRows(Row).Cells("NR_MARGEM_SITUACAO_TRIBUTARIA").Value) & " ," & X_PR_Redutor & " ," & X_AL_ICMS & ")")

                    End If

                    ' Grava Md5.
                    Procedures.GravarMD5($"CD_MATERIAL = {X_CD_MATERIAL_X}", "TBL_MATERIAIS", "")

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código Último Item Produto Fornecedor."
                    Application.DoEvents()

                    ' X_DS_OBS holds the item number for this material's row in
                    ' TBL_MATERIAIS_FORNECEDOR, not an observation text.
                    X_DS_OBS = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & X_CD_MATERIAL_X)

                    ' Supplier links are written for external suppliers, and for branch imports
                    ' that received a new code. They are skipped only when a branch import keeps
                    ' the source code. CD_MATERIAL_FORNECEDOR stores the supplier's item code, cut
                    ' to 60 characters with quotes doubled.
                    If X_CD_FORNECEDOR <> X_CFOP_Referencia_Empresa Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Produto Fornecedor."

                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_FORNECEDOR (    CD_MATERIAL,          CD_FORNECEDOR,          CD_UNIDADE_CONVERSAO,                                                                                                                                                  CD_ITEM,                               CD_MATERIAL_FORNECEDOR,                                                         CD_USUARIO,             CD_USUARIOAT)" + _
                                    "VALUES                                   (" & X_CD_MATERIAL_X & ", " & X_CD_FORNECEDOR & ", " & IIf(IsDBNull(dgv_Produtos.SelectedRows(Row).Cells("CD_UNIDADE_CONVERSAO").Value), "NULL", dgv_Produtos.SelectedRows(Row).Cells("CD_UNIDADE_CONVERSAO").Value) & ", " & X_DS_OBS & ", '" & Replace(Mid(dgv_Produtos.SelectedRows(Row).Cells("CD_MATERIAL").Value, 1, 60), "'", "''") & "', " & Codigo_Usuario & ", " & Codigo_Usuario & ")")

                    ElseIf X_CD_FORNECEDOR = X_CFOP_Referencia_Empresa And utilizarCodigoInternoImportacaoXML = False Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Produto Fornecedor."

                        Application.DoEvents()

                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_FORNECEDOR (    CD_MATERIAL,          CD_FORNECEDOR,          CD_UNIDADE_CONVERSAO,                                                                                                                                                  CD_ITEM,                               CD_MATERIAL_FORNECEDOR,                                                         CD_USUARIO,             CD_USUARIOAT)" + _
                                    "VALUES                                   (" & X_CD_MATERIAL_X & ", " & X_CD_FORNECEDOR & ", " & IIf(IsDBNull(dgv_Produtos.SelectedRows(Row).Cells("CD_UNIDADE_CONVERSAO").Value), "NULL", dgv_Produtos.SelectedRows(Row).Cells("CD_UNIDADE_CONVERSAO").Value) & ", " & X_DS_OBS & ", '" & Replace(Mid(dgv_Produtos.SelectedRows(Row).Cells("CD_MATERIAL").Value, 1, 60), "'", "''") & "', " & Codigo_Usuario & ", " & Codigo_Usuario & ")")

                    End If

                Else

                    ' Link-only rows get a supplier link only for external suppliers, and only
                    ' when that material and supplier pair does not exist yet. A repeated import
                    ' of the same item therefore adds no duplicate row.
                    If X_CD_FORNECEDOR <> X_CFOP_Referencia_Empresa Then

                        frm_Principal.st_Status.Text = "Aguarde... Buscando Código Último Item Produto Fornecedor."

                        Application.DoEvents()

                        X_DS_OBS = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & X_CD_MATERIAL_X)

                        frm_Principal.st_Status.Text = "Aguarde... Verificando Produto Fornecedor."

                        Application.DoEvents()

                        ' Verifica Duplicidade antes de Inserir o Novo Produto Fornecedor.
                        If Funcoes.Busca_Count("TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & X_CD_MATERIAL_X & " AND CD_FORNECEDOR = " & X_CD_FORNECEDOR) <= 0 Then

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Produto Fornecedor."

                            Application.DoEvents()

                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_FORNECEDOR (    CD_MATERIAL,          CD_FORNECEDOR,          CD_UNIDADE_CONVERSAO,                                                                                                                                                  CD_ITEM,                               CD_MATERIAL_FORNECEDOR,                                                         CD_USUARIO,             CD_USUARIOAT)" + _
                                        "VALUES                                   (" & X_CD_MATERIAL_X & ", " & X_CD_FORNECEDOR & ", " & IIf(IsDBNull(dgv_Produtos.SelectedRows(Row).Cells("CD_UNIDADE_CONVERSAO").Value), "NULL", dgv_Produtos.SelectedRows(Row).Cells("CD_UNIDADE_CONVERSAO").Value) & ", " & X_DS_OBS & ", '" & Replace(Mid(dgv_Produtos.SelectedRows(Row).Cells("CD_MATERIAL").Value, 1, 60), "'", "''") & "', " & Codigo_Usuario & ", " & Codigo_Usuario & ")")

                        End If

                    End If

                End If

                ' Runs after either branch, using the material code chosen for this row. Since the
                ' flag is only set for new products, this updates just the row inserted above.
                If Lbl_Controla_Armamentos Then

                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET CD_CONTROLE_ARMAMENTO = 1 WHERE CD_MATERIAL = " & X_CD_MATERIAL_X)

                End If

                ' Clearing these stops one row's material code or armament flag from reaching the
                ' next row.
                X_CD_MATERIAL_X = String.Empty
                X_Importar_Produto = True
                Lbl_Controla_Armamentos = False


            Next

            ' The indicator is closed and success is reported only after every selected row has
            ' been written.
            Procedures.Loading_Fim(False)

            MsgBox("Produtos Cadastrados com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            ' The message names the failing method through reflection, so the log shows the
            ' handler where the error came from.
            Procedures.Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes text safe inside a single-quoted SQL literal by doubling quotes, so "O'Brien" becomes
    ''' "O''Brien". Nothing and DBNull give an empty string through Convert.ToString.
    ''' </summary>
    Private Shared Function TextoSql(valor As Object) As String
        Return Replace(Convert.ToString(valor), "'", "''")
    End Function

    ''' <summary>
    ''' Prepares a value for unquoted use in SQL. A decimal comma becomes a dot, the result is
    ''' checked, and the dotted text itself is returned, so "12,50" is returned as "12.50".
    ''' </summary>
    Private Shared Function NumeroSql(valor As Object) As String
        Dim texto As String = Replace(Convert.ToString(valor), ",", ".")
        Dim numero As Decimal
        ' The check uses the invariant culture, where the dot is the decimal separator. Empty or
        ' DBNull input (""), letters, and "1.234,56" (which becomes "1.234.56") all fail and
        ' throw.
        If Not Decimal.TryParse(texto, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture, numero) Then
            Throw New FormatException($"Valor numérico inválido: {texto}")
        End If
        ' The checked text is returned rather than the parsed Decimal, so the digits appear in SQL
        ' exactly as they came in, after the comma swap.
        Return texto
    End Function
End Class
