' Turns the current user's stock-count comparison rows in TMP_INVENTARIO into one or more fiscal
' notes, each a TBL_NOTAS_EMITIDAS header with its TBL_NOTAS_EMITIDAS_ITENS lines. The
' document-type lookup sets the operation label (ENTRADA or SAÍDA) and may fill the CME, carteira
' and forma de pagamento fields. The other field handlers look up descriptions and set or clear
' marks on the shared frm_Principal.ErrorProvider. Gerar_Nota refuses to run while any mark
' remains. It then writes notes of at most 450 items, one transaction per note, and each later
' note resumes after the last CD_ID already used. Load must run first, because it reads the
' configuration flags and sets the default frete and price source.
Imports ADODB

Public Class frm_Importar_Conferencia_Estoque

    ''' <summary>
    ''' Read in Load from the company configuration. When True, txt_CME_Validating accepts only a
    ''' CME granted to the user's group, or to the user when no group is set.
    ''' </summary>
    Private Usa_Controle_Natureza_Estoque As Boolean
    ''' <summary>
    ''' Read in Load from TBL_CONFIGURACOES_PADRAO_SISTEMA. When True, txt_FrPagto_Validating takes
    ''' its query from ValidarFiliaisFormaPagamento instead of the plain active-payment query.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Called from Load. It points the menu bar at the main form's shared image list and picks
    ''' button images by fixed position in that list.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Gerar_NF.Image = frm_Principal.img_Menus.Images.Item(21)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                            Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the five codes, asks for confirmation, then loops once per note to be created.
    ''' Each pass inserts a header and up to 450 item rows inside its own transaction, commits, and
    ''' then runs the cost-apportion and total procedures for that note.
    ''' </summary>
    Private Sub Gerar_Nota()
        Try

            ' Each check only sets a mark and none of them exits. All five fields are tested, so
            ' every missing code is flagged in one pass before the single decision below.
            If Not IsNumeric(txt_TipoDoc.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Carteira.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Frete.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_CME.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The same frm_Principal.ErrorProvider also holds marks left by the Validating
            ' handlers, such as an unknown code, so those block generation here too.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else
                ' vbDefaultButton2 makes No the default answer, so pressing Enter cancels. The
                ' loading indicator starts only after the user confirms.
                If MsgBox("Confirma Gerar Nota Fiscal de [" & lbl_Operacao.Text & "]?", MsgBoxStyle.Question + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub
                Loading_Inicia(False)
            End If

            ' Tax values are reset to "0,00" for every item and written into the AL_ICMS,
            ' Al_ICMS_SUBST and AL_MARGEM_SUBST columns.
            Dim Valor_Custo_ICMS_Proprio As String = ""
            Dim Valor_Custo_ICMS_Subst As String = ""
            Dim Valor_Custo_IPI_Proprio As String = ""

            ' Several counters are declared as String but are compared and incremented as numbers
            ' through late-bound conversion. They start as "0" so that this arithmetic works on
            ' the first pass.
            Dim Valor_Unitario As String = "0"
            Dim Quantidade_Notas_Emitidas As String = "0"
            Dim Numero_Nota_Fiscal As String = String.Empty
            ' Holds the CD_ID of the last row placed on a full note. While it is above 0, the item
            ' query starts after it, so the next note continues where the previous one stopped.
            Dim Ultimo_Codigo_Item As String = "0"
            ' Incremented once per loop pass that reaches the item query, so it ends up holding
            ' the number of notes created. It decides which success message is shown.
            Dim Numero_Nota_Fiscal_Itens_Gerados As String = "0"
            Dim Quantidade_Total_Itens_Gerados As String = "0"
            ' Counts the item rows actually inserted across all notes, for the final message.
            Dim Quantidade_Total_Itens_Gerados_Percorridos As String = "0"

            ' The filial comes from the default instance of frm_Materiais_Conferencia_Estoque. If
            ' that field is not numeric, CLng throws and the Catch block handles it.
            Dim Cod_Filial_Conferencia As Long = CLng(frm_Materiais_Conferencia_Estoque.ed_Filial.Text)
            ' Safe to convert because the IsNumeric checks above have already passed.
            Dim Cod_Tipo_Documento As Long = CLng(txt_TipoDoc.Text)
            Dim Cod_Carteira As Long = CLng(txt_Carteira.Text)
            Dim Cod_Forma_Pagamento As Long = CLng(txt_FrPagto.Text)
            Dim Cod_Frete As Long = CLng(txt_Frete.Text)
            Dim Cod_CME As Long = CLng(txt_CME.Text)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código Entidade da Filial."
            Application.DoEvents()

            ' The conference filial's CD_ENTIDADE is used as both the entity and the vendedor of
            ' the note header, and as CD_VENDEDOR on every item. It is concatenated into the SQL
            ' unquoted.
            Dim Cod_Vendedor As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                             Name,
                                                             "CD_ENTIDADE",
                                                             "TBL_EMPRESAS_FILIAIS",
                                                             "CD_FILIAL = " & Cod_Filial_Conferencia & " AND CD_EMPRESA = " & Codigo_Empresa,
                                                             "",
                                                             "")

            frm_Principal.st_Status.Text = "Aguarde... Calculando Quantidade de Notas-Fiscais que serão geradas."
            Application.DoEvents()

            ' The row filters here must match the item queries further down, or the planned note
            ' count would not match the notes actually filled. ENTRADA takes collected rows whose
            ' difference is negative, and SAÍDA takes rows whose difference is positive.
            If lbl_Operacao.Text = "ENTRADA" Then
                ' Note count is CEILING(rows / 450). For example, 1000 rows gives CEILING(2.22) =
                ' 3 notes, and 450 rows gives exactly 1.
                Quantidade_Notas_Emitidas = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                               Name,
                                                               "NR_QUANTIDADE",
                                                               "TMP_INVENTARIO",
                                                               "(NR_QUANTIDADE_COLETOR > 0) AND (NR_QUANTIDADE_DIFERENCA < 0) AND (CD_USUARIO = " & Codigo_Usuario & ")",
                                                               " CEILING(CAST(COUNT(*) AS DECIMAL(18,6)) / 450) ",
                                                               "")
                ' The same filter with no division, giving the plain row count that is shown to
                ' the user.
                Quantidade_Total_Itens_Gerados = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                               Name,
                                                               "NR_QUANTIDADE",
                                                               "TMP_INVENTARIO",
                                                               "(NR_QUANTIDADE_COLETOR > 0) AND (NR_QUANTIDADE_DIFERENCA < 0) AND (CD_USUARIO = " & Codigo_Usuario & ")",
                                                               " CEILING(CAST(COUNT(*) AS DECIMAL(18,6))) ",
                                                               "")
            Else
                Quantidade_Notas_Emitidas = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                               Name,
                                                               "NR_QUANTIDADE",
                                                               "TMP_INVENTARIO",
                                                               "(NR_QUANTIDADE_DIFERENCA > 0) AND (CD_USUARIO = " & Codigo_Usuario & ")",
                                                               " CEILING(CAST(COUNT(*) AS DECIMAL(18,6)) / 450)  ",
                                                               "")
                Quantidade_Total_Itens_Gerados = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                               Name,
                                                               "NR_QUANTIDADE",
                                                               "TMP_INVENTARIO",
                                                               "(NR_QUANTIDADE_DIFERENCA > 0) AND (CD_USUARIO = " & Codigo_Usuario & ")",
                                                               " CEILING(CAST(COUNT(*) AS DECIMAL(18,6)))  ",
                                                               "")
            End If

            ' The String result is compared numerically. An empty or zero count falls to the Else
            ' branch, which still runs one pass; that pass finds no rows, rolls back and warns the
            ' user.
            If Quantidade_Notas_Emitidas > 0 Then
                Quantidade_Notas_Emitidas = CDbl(Quantidade_Notas_Emitidas)
                ' Any fractional value below 1 is raised to one note. Otherwise the value is
                ' converted to an integer.
                If Quantidade_Notas_Emitidas < 1 Then
                    Quantidade_Notas_Emitidas = 1
                Else
                    Quantidade_Notas_Emitidas = CInt(Quantidade_Notas_Emitidas)
                End If
                MsgBox("Atenção! Será (ão) Gerada (s) :" & Quantidade_Notas_Emitidas & " Nota (s). Existem " & Quantidade_Total_Itens_Gerados & " Itens", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                Quantidade_Notas_Emitidas = 1
            End If


            ' One pass equals one note. The counter is decremented only after the commit and the
            ' procedures have run, at the end of the pass.
            Do While CDbl(Quantidade_Notas_Emitidas) > 0
                frm_Principal.st_Status.Text = "Aguarde... Gerando Nota Fiscal - Outras."
                Application.DoEvents()

                ' If a transaction cannot be started the method returns. Notes committed on
                ' earlier passes stay in place.
                If Not Transacao_Iniciar(Me) Then
                    Exit Sub
                End If

                ' CD_FILIAL takes the logged-in Codigo_Filial, while the entity comes from the
                ' conference filial. CONVERT style 112 yields yyyymmdd, which SUBSTRING(…,1,10)
                ' keeps whole.
                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS " &
                                "(    CD_EMPRESA,             CD_FILIAL,             CD_ENTIDADE,         CD_TIPODOCUMENTO,        CD_STATUS,     CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,          CD_FRETE,                  CD_VENDEDOR,         CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO,                                         DT_LANCAMENTO,                                      DT_CADASTRO, DT_ATUALIZACAO,  DS_OBS)" &
                                "VALUES                             " &
                                "(" & Codigo_Empresa & ", " & Codigo_Filial & ", " & Cod_Vendedor & ", " & Cod_Tipo_Documento & ", 1,         " & Cod_Carteira & ", " & Cod_Forma_Pagamento & ", " & Cod_Frete & ", " & Cod_Vendedor & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),      'Importacao de Conferencia Estoque de Inventario')")

                ' The new note number is read back right after the insert. It is then used as the
                ' GravarMD5 filter, as CD_NOTA on every item and as the stored-procedure argument.
                Numero_Nota_Fiscal = Busca_Identity("TBL_NOTAS_EMITIDAS")
                Call GravarMD5(String.Format("CD_NOTA = {0}", Numero_Nota_Fiscal), "TBL_NOTAS_EMITIDAS", "")

                ' When no numeric number comes back, the item block is skipped and the pass goes
                ' straight to the commit and the procedures.
                If IsNumeric(Numero_Nota_Fiscal) Then ' Se Gerou Nota Fiscal de Outras
                    Dim Rst_Itens_Novo As New Recordset
                    Dim ComandoSQL As String = ""

                    With Rst_Itens_Novo
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' ORDER BY CD_ID is what makes the "CD_ID >" resume reliable. Rows are
                    ' consumed in ascending id order, so nothing is skipped or repeated between
                    ' notes.
                    If lbl_Operacao.Text = "ENTRADA" Then
                        If Ultimo_Codigo_Item > 0 Then
                            ComandoSQL = "SELECT CD_ID, CD_MATERIAL, DS_MATERIAL FROM DBO.TMP_INVENTARIO WHERE (NR_QUANTIDADE_COLETOR > 0)   AND (NR_QUANTIDADE_DIFERENCA < 0) AND (CD_USUARIO = " & Codigo_Usuario & ") AND (CD_ID > " & Ultimo_Codigo_Item & ") ORDER BY CD_ID"
                        Else
                            ComandoSQL = "SELECT CD_ID, CD_MATERIAL, DS_MATERIAL FROM DBO.TMP_INVENTARIO WHERE (NR_QUANTIDADE_COLETOR > 0)   AND (NR_QUANTIDADE_DIFERENCA < 0) AND (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_ID"
                        End If
                    Else
                        If Ultimo_Codigo_Item > 0 Then
                            ComandoSQL = "SELECT CD_ID, CD_MATERIAL, DS_MATERIAL FROM DBO.TMP_INVENTARIO WHERE (NR_QUANTIDADE_DIFERENCA > 0) AND (CD_USUARIO = " & Codigo_Usuario & ") AND (CD_ID > " & Ultimo_Codigo_Item & " ) ORDER BY CD_ID"
                        Else
                            ComandoSQL = "SELECT CD_ID, CD_MATERIAL, DS_MATERIAL FROM DBO.TMP_INVENTARIO WHERE (NR_QUANTIDADE_DIFERENCA > 0) AND (CD_USUARIO = " & Codigo_Usuario & ") ORDER BY CD_ID"
                        End If
                    End If

                    ' A client-side cursor is set above so that RecordCount is available for the
                    ' empty check below.
                    Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst_Itens_Novo, ComandoSQL)
                    ComandoSQL = String.Empty

                    ' Counted before the empty check. That does not matter on the empty path,
                    ' because that path leaves the method.
                    Numero_Nota_Fiscal_Itens_Gerados += 1

                    If Rst_Itens_Novo.RecordCount > 0 Then
                        Dim Almoxarifado_Padrao_Filial_NF_Entrada As String = ""
                        frm_Principal.st_Status.Text = "Aguarde... Buscando Almoxarifado Padrão Filial NF Entrada."
                        Application.DoEvents()
                        ' Looked up once per note. A blank result is written as SQL NULL in
                        ' CD_ALMOXARIFADO.
                        Almoxarifado_Padrao_Filial_NF_Entrada = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name,
                                                                                   Name,
                                                                                   "CD_ALMOXARIFADO_PADRAO",
                                                                                   "TBL_EMPRESAS_FILIAIS",
                                                                                   "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Cod_Filial_Conferencia,
                                                                                   "",
                                                                                   "")

                        ' Item number inside the current note, starting at 1. It becomes CD_ITEM
                        ' and part of the GravarMD5 filter.
                        Dim Indice As Integer = 1

                        Do While Not Rst_Itens_Novo.EOF

                            ' The price set by the document type is tried first.
                            Valor_Unitario = CDbl(Get_Valor_Unitario_Tipo_Documento(txt_TipoDoc.Text, Rst_Itens_Novo.Fields("CD_MATERIAL").Value, Codigo_Filial, ""))

                            ' A zero price falls back to Get_Valor_Unitario, which uses the column
                            ' chosen in cmb_Valor_Unitario. Both lookups use Codigo_Filial, not
                            ' the conference filial.
                            If Valor_Unitario = 0 Then
                                Valor_Unitario = CDbl(Get_Valor_Unitario(Rst_Itens_Novo.Fields("CD_MATERIAL").Value, Codigo_Filial))
                            End If

                            Valor_Custo_ICMS_Proprio = "0,00"
                            Valor_Custo_ICMS_Subst = "0,00"
                            Valor_Custo_IPI_Proprio = "0,00"

                            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens - Outras."
                            Application.DoEvents()

                            ' For SAÍDA the positive difference is the quantity. VL_TOTAL is
                            ' computed in SQL as price × difference, so a difference of 4 at 2,5
                            ' gives 10.
                            If Not lbl_Operacao.Text = "ENTRADA" Then
                                ' CDbl rendered as text may use a comma as the decimal separator,
                                ' so Replace turns 2,5 into 2.5 for SQL. The INSERT…SELECT copies
                                ' the material, description and unit from the single
                                ' TMP_INVENTARIO row matched by user and CD_ID.
                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS " &
                                                "(CD_NOTA,                CD_ITEM,         CD_VENDEDOR,     CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE,               VL_UNITARIO,                                VL_TOTAL,                                                               CD_USUARIO,             CD_USUARIOAT,           CD_CME,                   DS_CME,                   CD_ALMOXARIFADO,                                                                                 AL_ICMS,                                        Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                 DT_ATUALIZACAO)" &
                                                "SELECT                                " & Numero_Nota_Fiscal & ", " & Indice & ", " & Cod_Vendedor & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_DIFERENCA, " & Replace(CDbl(Valor_Unitario), ",", ".") & "," & Replace(CDbl(Valor_Unitario), ",", ".") & "* NR_QUANTIDADE_DIFERENCA, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cod_CME & ", '" & Replace(lbl_CME.Text, "'", "''") & "', " & IIf(Trim(Almoxarifado_Padrao_Filial_NF_Entrada) <> "", Almoxarifado_Padrao_Filial_NF_Entrada, "NULL") & ", " & Replace(CDbl(Valor_Custo_ICMS_Proprio), ",", ".") & ", " & Replace(CDbl(Valor_Custo_ICMS_Subst), ",", ".") & ", " & Replace(CDbl(Valor_Custo_IPI_Proprio), ",", ".") & ", GETDATE() " &
                                                "FROM DBO.TMP_INVENTARIO WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ID = " & Rst_Itens_Novo.Fields("CD_ID").Value)

                            Else
                                ' For ENTRADA the difference is negative, so it is multiplied by
                                ' -1. A difference of -3 at price 7 gives quantity 3 and total 21.
                                CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS " &
                                                "(CD_NOTA,                CD_ITEM,         CD_VENDEDOR,     CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE,                VL_UNITARIO,                                    VL_TOTAL,                                                                      CD_USUARIO,             CD_USUARIOAT,           CD_CME,                   DS_CME,                   CD_ALMOXARIFADO,                                                                                 AL_ICMS,                                        Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                 DT_ATUALIZACAO)" &
                                                "SELECT                                " & Numero_Nota_Fiscal & ", " & Indice & ", " & Cod_Vendedor & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_DIFERENCA * -1, " & Replace(CDbl(Valor_Unitario), ",", ".") & "," & Replace(CDbl(Valor_Unitario), ",", ".") & "* (NR_QUANTIDADE_DIFERENCA * -1), " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Cod_CME & ", '" & Replace(lbl_CME.Text, "'", "''") & "', " & IIf(Trim(Almoxarifado_Padrao_Filial_NF_Entrada) <> "", Almoxarifado_Padrao_Filial_NF_Entrada, "NULL") & ", " & Replace(CDbl(Valor_Custo_ICMS_Proprio), ",", ".") & ", " & Replace(CDbl(Valor_Custo_ICMS_Subst), ",", ".") & ", " & Replace(CDbl(Valor_Custo_IPI_Proprio), ",", ".") & ", GETDATE() " &
                                                "FROM DBO.TMP_INVENTARIO WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_ID = " & Rst_Itens_Novo.Fields("CD_ID").Value)
                            End If

                            ' The MD5 record is written per item, keyed by note and item number.
                            Call GravarMD5(String.Format("CD_NOTA = {0} AND CD_ITEM = {1}", Numero_Nota_Fiscal, Indice), "TBL_NOTAS_EMITIDAS_ITENS", "")

                            Indice += 1

                            Quantidade_Total_Itens_Gerados_Percorridos += 1

                            ' Reset so that one item's price cannot carry into the next.
                            Valor_Unitario = "0,00"

                            ' After the 450th insert Indice becomes 451. The current CD_ID is
                            ' saved, and the loop leaves before MoveNext so that the next note
                            ' starts after it. With 1000 rows the notes hold 450, 450 and 100
                            ' items.
                            If Indice = 451 Then ' NOTA FISCAL CHEIA
                                Ultimo_Codigo_Item = Rst_Itens_Novo.Fields("CD_ID").Value
                                Exit Do
                            End If

                            Rst_Itens_Novo.MoveNext()
                        Loop
                    Else
                        ' No rows for this pass: the open transaction holding the new header is
                        ' cancelled, the indicator is stopped, the user is warned and the method
                        ' ends.
                        Rst_Itens_Novo.Close()
                        Rst_Itens_Novo = Nothing

                        Transacao_Cancelar(Me)
                        Loading_Fim(False)
                        MsgBox("IMPOSSÍVEL GERAR LANÇAMENTO DE [" & lbl_Operacao.Text & "]!" & vbCrLf & "VERIFIQUE AS QUANTIDADES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                    Rst_Itens_Novo.Close()
                    Rst_Itens_Novo = Nothing

                End If

                ' Commits this note's header and items. If the commit fails the method returns,
                ' and the remaining notes are not produced.
                If Not Transacao_Finalizar(Me) Then
                    Exit Sub
                End If
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
                Application.DoEvents()
                ' Both procedures run after the commit, so they are outside the note's
                ' transaction. They receive the note number read back above.
                CnBanco.Execute(String.Format("EXEC SP_RATEIO_CUSTO_NOTAS_EMITIDAS {0}, -1 ", Numero_Nota_Fiscal))
                CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " & Numero_Nota_Fiscal)
                Quantidade_Notas_Emitidas = CDbl(Quantidade_Notas_Emitidas) - 1

            Loop
            Loading_Fim(False)
            ' A single note gets the short success message. Otherwise the message reports the item
            ' and note counts.
            If CDbl(Numero_Nota_Fiscal_Itens_Gerados) = 1 Then
                MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("FORAM PROCESSADOS " & Quantidade_Total_Itens_Gerados_Percorridos & " ITENS. FORAM GERADAS: " & Numero_Nota_Fiscal_Itens_Gerados & "NOTA(S) COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            ' The number of the last note created is left in the shared Codigo_Pesquisado.
            If IsNumeric(Numero_Nota_Fiscal) Then
                Codigo_Pesquisado = Numero_Nota_Fiscal
            End If
            Numero_Nota_Fiscal = String.Empty
            Close()

        Catch ex As Exception
            ' The cancel has its own Try because a transaction may not be open at the point of
            ' failure. Its own error is discarded so the original one is reported.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                            Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Clears the shared frm_Nome and frm_Chamou values, which this form's lookup buttons and Shown
    ''' handler set, so they do not stay set after it closes.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                            Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub frm_Conferencias_Produtos_Quantidades_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Closes on the Cd_Sair key. e.Shift = 0 is true only when Shift is not held.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                            Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Enter is passed to Enter_Tab and Escape closes the form.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case Keys.Enter
                    Call Enter_Tab(Me, e)
                    Exit Sub
                Case Keys.Escape
                    Me.Close()
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                            Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the configuration flags are read before any field is validated, and the
    ''' default frete and price source are set last in this handler.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            frm_Chamou = ""

            Dim dsResultadoConfEmpresaPadrao As New DataSet
            dsResultadoConfEmpresaPadrao = Get_Configuracoes_Empresa()

            If (dsResultadoConfEmpresaPadrao.Tables.Count > 0) Then
                If dsResultadoConfEmpresaPadrao.Tables(0).Rows.Count > 0 Then
                    ' The column value is converted from its text form ("True"/"False") to
                    ' Boolean. With no configuration row, the field keeps its default of False.
                    Usa_Controle_Natureza_Estoque = dsResultadoConfEmpresaPadrao.Tables(0).Rows(0).Item("X_NATUREZA_ESTOQUE_USUARIO").ToString
                End If
            End If

            ' The trailing False arguments go to retornarValorConsulta. If the setting is not
            ' found, its default of False is used.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            Carrega_Imagens()
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Configuracoes_Formulario(Me)

            ' Frete code 9 is filled together with its label, with no lookup. Index 5 selects the
            ' VL_CUSTO_FINAL branch of Get_Valor_Unitario.
            txt_Frete.Text = "9"
            lbl_Frete.Text = "Sem Frete"
            cmb_Valor_Unitario.SelectedIndex = 5

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                            Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Load has just set frm_Chamou to empty, so here it takes whatever frm_Nome holds when the
    ''' form is first shown.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                            Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the Cd_Sair key instead of calling Close, so the button leaves through the
            ' same key handling as the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                            Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ' CÓDIGO DO TIPO DE DOCUMENTO
    Private Sub txt_TipoDoc_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_TipoDoc.GotFocus
        ' Shows the hint text for the field while it has focus.
        Call ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.", 1)
    End Sub

    Private Sub txt_TipoDoc_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_TipoDoc.LostFocus
        Call SemFocus(Me, txt_TipoDoc, 1)
    End Sub

    Private Sub txt_TipoDoc_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TipoDoc.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same lookup as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_TipoDoc_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                            Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub txt_TipoDoc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TipoDoc.KeyPress
        ' Whatever character code Numeros returns replaces the typed key. The same filter is used
        ' on all five code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the document type and copies the values it carries into the dependent fields. An
    ''' empty field only gets a mark and does not cancel focus.
    ''' </summary>
    Private Sub txt_TipoDoc_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TipoDoc.Validating
        Try
            If Trim(txt_TipoDoc.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_TipoDoc.Text = ""
                Exit Sub
            Else
                ' When the text equals txt_DescCampo, the lookup is skipped and the current labels
                ' and marks stay as they are.
                If txt_TipoDoc.Text = txt_DescCampo Then Exit Sub
            End If

            If IsNumeric(txt_TipoDoc.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Documento."
                Application.DoEvents()
                Dim Rst_TipoDoc As New Recordset
                Dim ComandoSQL As String = ""
                With Rst_TipoDoc
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                ' Only active document types of the current company are accepted.
                ComandoSQL = "SELECT CD_TIPODOCUMENTO, DS_TIPODOCUMENTO, CD_OPERACAO, CD_CME, DS_CME, CD_CARTEIRA, DS_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = " & CLng(txt_TipoDoc.Text) & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst_TipoDoc, ComandoSQL)
                ComandoSQL = String.Empty
                ' Cancelling keeps focus in the field until a valid code is entered.
                If Rst_TipoDoc.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_TipoDoc.Text = Rst_TipoDoc.Fields.Item("DS_TIPODOCUMENTO").Value
                    ' CD_OPERACAO 1 means ENTRADA, and any other value means SAÍDA. lbl_Operacao
                    ' later selects the row filter and the sign of the quantity in Gerar_Nota.
                    If Rst_TipoDoc.Fields.Item("CD_OPERACAO").Value = 1 Then
                        lbl_Informacao_Tipo_Documento.Text = "Para o Tipo de Documento o Sistema vai Importar Somente Produtos com Quantidades Superiores a 0 (Zero)."
                        lbl_Operacao.Text = "ENTRADA"
                    Else
                        lbl_Informacao_Tipo_Documento.Text = "Para o Tipo de Documento o Sistema vai Importar Somente Produtos com Quantidades Inferiores a 0 (Zero)."
                        lbl_Operacao.Text = "SAÍDA"
                    End If
                    ' Each dependent field is overwritten only when the document type supplies a
                    ' numeric code. Its mark is cleared because the field was filled without its
                    ' own Validating handler running.
                    If IsNumeric(Rst_TipoDoc.Fields.Item("CD_CME").Value) Then
                        txt_CME.Text = Rst_TipoDoc.Fields.Item("CD_CME").Value
                        lbl_CME.Text = Rst_TipoDoc.Fields.Item("DS_CME").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    If IsNumeric(Rst_TipoDoc.Fields.Item("CD_CARTEIRA").Value) Then
                        txt_Carteira.Text = Rst_TipoDoc.Fields.Item("CD_CARTEIRA").Value
                        lbl_Carteira.Text = Rst_TipoDoc.Fields.Item("DS_CARTEIRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    If IsNumeric(Rst_TipoDoc.Fields.Item("CD_FORMA_PAGAMENTO").Value) Then
                        txt_FrPagto.Text = Rst_TipoDoc.Fields.Item("CD_FORMA_PAGAMENTO").Value
                        lbl_FrPagto.Text = Rst_TipoDoc.Fields.Item("DS_FORMA_PAGAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_TipoDoc.Close()
                Rst_TipoDoc = Nothing
            Else
                lbl_TipoDoc.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "Código do Tipo de Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' frm_Nome is set to this form's name before the lookup opens. The Carteira, FrPagto and Frete
    ''' buttons add a suffix so each one is set apart.
    ''' </summary>
    Private Sub btn_TipoDoc_Click(sender As Object, e As EventArgs) Handles btn_TipoDoc.Click
        Try
            frm_Nome = Name

            Call Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ' CÓDIGO DA CARTEIRA
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the document type: an empty field is marked, an unknown code is marked and
    ''' cancels, and a found code fills the label.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If Trim(txt_Carteira.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            Else
                If txt_Carteira.Text = txt_DescCampo Then Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) Then
                Dim Rst_Carteira As New Recordset
                Dim ComandoSQL As String = ""
                With Rst_Carteira
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The carteira is checked by code alone, with no company or active filter.
                ComandoSQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & CLng(txt_Carteira.Text)
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst_Carteira, ComandoSQL)
                ComandoSQL = String.Empty

                If Rst_Carteira.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = Rst_Carteira.Fields.Item("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_Carteira.Close()
                Rst_Carteira = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            frm_Nome = Name & "_Carteira"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ' CÓDIGO DA FORMA DE PAGAMENTO
    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the payment form. The query depends on validarFiliaisCarteiraPagamento.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If Trim(txt_FrPagto.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            Else
                If txt_FrPagto.Text = txt_DescCampo Then Exit Sub
            End If

            If IsNumeric(txt_FrPagto.Text) Then
                Dim Rst_FrPagto As New Recordset
                Dim ComandoSQL As String = ""
                With Rst_FrPagto
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                If validarFiliaisCarteiraPagamento Then
                    ' Whatever query this returns is read for DS_FORMA_PAGAMENTO below, so it must
                    ' expose that column.
                    ComandoSQL = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    ' Without the filial check, only active payment forms are accepted.
                    ComandoSQL = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & CLng(txt_FrPagto.Text) & " AND X_ATIVO = 1"
                End If
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst_FrPagto, ComandoSQL)
                ComandoSQL = String.Empty

                If Rst_FrPagto.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = Rst_FrPagto.Fields.Item("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_FrPagto.Close()
                Rst_FrPagto = Nothing
            Else
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Name & "_FrPagto"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ' CÓDIGO DO FRETE
    Private Sub txt_Frete_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Frete_Click(sender, e)
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the frete code against TBL_FRETES, following the same empty, unknown and found
    ''' pattern.
    ''' </summary>
    Private Sub txt_Frete_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Frete.Validating
        Try
            If Trim(txt_Frete.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Frete.Text = ""
                Exit Sub
            Else
                If txt_Frete.Text = txt_DescCampo Then Exit Sub
            End If

            If IsNumeric(txt_Frete.Text) Then
                Dim Rst_Frete As New Recordset
                Dim ComandoSQL As String = ""
                With Rst_Frete
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ComandoSQL = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & CLng(txt_Frete.Text)
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst_Frete, ComandoSQL)
                ComandoSQL = String.Empty

                If Rst_Frete.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Frete.Text = Rst_Frete.Fields.Item("DS_FRETE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rst_Frete.Close()
                Rst_Frete = Nothing
            Else
                lbl_Frete.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Código do Frete é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub btn_Frete_Click(sender As Object, e As EventArgs) Handles btn_Frete.Click
        Try
            frm_Nome = Name & "_Frete"

            ' The lookup is opened with an empty name, unlike the other fields' lookups.
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ' CÓDIGO DA CME
    Private Sub txt_CME_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_CME.GotFocus
        Call ComFocus(Me, txt_CME, "Código da Natureza.", 0)
    End Sub

    Private Sub txt_CME_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_CME.LostFocus
        Call SemFocus(Me, txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_CME_Click(sender, e)
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the natureza de estoque (CME). When access control is on, the accepted codes are
    ''' restricted to those granted to the user.
    ''' </summary>
    Private Sub txt_CME_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            If Trim(txt_CME.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_CME.Text = ""
                Exit Sub
            Else
                If txt_CME.Text = txt_DescCampo Then Exit Sub
            End If

            If IsNumeric(txt_CME.Text) Then
                Dim Rst_Cme As New Recordset
                Dim ComandoSQL As String = ""
                With Rst_Cme
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Codigo_Usuario is used as a Boolean, so any nonzero user code takes the
                ' access-control branch and zero takes the plain company query.
                If Codigo_Usuario Then
                    ' When control is on, a numeric Cod_Grupo_Usuario selects the group grant
                    ' table; otherwise the per-user grant table is used. Every branch filters by
                    ' the current company.
                    If Not Usa_Controle_Natureza_Estoque Then
                        ComandoSQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & CLng(txt_CME.Text) & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Else
                        If IsNumeric(Cod_Grupo_Usuario) Then
                            ComandoSQL = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & CLng(txt_CME.Text) & ") AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            ComandoSQL = "SELECT dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME, dbo.TBL_CME.DS_CME, dbo.TBL_CME.X_II FROM dbo.TBL_CME INNER JOIN dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE ON dbo.TBL_CME.CD_CME = dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME WHERE (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE.CD_CME = " & CLng(txt_CME.Text) & ") AND (dbo.TBL_CME.CD_EMPRESA = " & Codigo_Empresa & ")"
                        End If
                    End If
                Else
                    ComandoSQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & CLng(txt_CME.Text) & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                End If
                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, Rst_Cme, ComandoSQL)
                ComandoSQL = String.Empty

                If Rst_Cme.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' All three query forms return DS_CME, so the label reads the same column
                    ' whichever branch ran.
                    lbl_CME.Text = Rst_Cme.Fields.Item("DS_CME").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst_Cme.Close()
                Rst_Cme = Nothing
            Else
                lbl_CME.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                             Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup setup as the other fields, but without the Try/Catch wrapper.
    ''' </summary>
    Private Sub btn_CME_Click(sender As Object, e As EventArgs) Handles btn_CME.Click
        frm_Nome = Name
        Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub

    ''' <summary>
    ''' Errors not handled inside Gerar_Nota are reported here.
    ''' </summary>
    Private Sub btn_Gerar_NF_Click(sender As Object, e As EventArgs) Handles btn_Gerar_NF.Click
        Try
            Gerar_Nota()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                            Name, Nothing)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Fallback price for Gerar_Nota. It returns the column chosen by cmb_Valor_Unitario as text,
    ''' and 0 for a non-numeric code, no row, a non-positive value, an unknown index or any error.
    ''' </summary>
    Public Function Get_Valor_Unitario(Cod_Produto As String,
                                       Cod_Filial As Long) As String
        Try
            If Not IsNumeric(Cod_Produto) Then
                Get_Valor_Unitario = 0
                Exit Function
            End If
            Dim Rst_Custo_Tabela As New Recordset
            Dim ComandoSQL As String = ""
            Dim Valor_Custo_Medio As String = 0
            With Rst_Custo_Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Médio."
            Application.DoEvents()

            ' Indexes 0–2 read stock values per filial from SEL_MATERIAIS_ESTOQUE, and 3–5 read
            ' material-wide values from TBL_MATERIAIS. Every column is aliased VL_VENDA so that a
            ' single read below serves all cases.
            Select Case cmb_Valor_Unitario.SelectedIndex
                Case 0 ' Valor de Venda
                    ComandoSQL = "SELECT VL_VENDA           AS VL_VENDA FROM DBO.SEL_MATERIAIS_ESTOQUE  WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_FILIAL = " & Cod_Filial & ")"
                Case 1 ' VALOR DE CUSTO MÉDIO
                    ComandoSQL = "SELECT VL_CUSTO_MEDIO     AS VL_VENDA FROM DBO.SEL_MATERIAIS_ESTOQUE  WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_FILIAL = " & Cod_Filial & ")"
                Case 2 ' VALOR DE ÚLTIMA COMPRA
                    ComandoSQL = "SELECT VL_ULTIMA_COMPRA   AS VL_VENDA FROM DBO.SEL_MATERIAIS_ESTOQUE  WHERE (CD_MATERIAL = " & Cod_Produto & ") AND (CD_FILIAL = " & Cod_Filial & ")"
                Case 3 ' VALOR DE CUSTO REPOSIÇÃO
                    ComandoSQL = "SELECT VL_CUSTO_REPOSICAO AS VL_VENDA FROM DBO.TBL_MATERIAIS  WHERE (CD_MATERIAL = " & Cod_Produto & ")"
                Case 4 ' VALOR DE CUSTO GERENCIAL
                    ComandoSQL = "SELECT VL_CUSTO_GERENCIAL AS VL_VENDA FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = " & Cod_Produto & ")"
                Case 5 ' VALOR DE CUSTO FINAL
                    ComandoSQL = "SELECT VL_CUSTO_FINAL     AS VL_VENDA FROM DBO.TBL_MATERIAIS WHERE (CD_MATERIAL = " & Cod_Produto & ")"
                ' Covers -1 (nothing selected) or any index added to the combo without a query
                ' here.
                Case Else
                    Get_Valor_Unitario = 0
                    Exit Function
            End Select

            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, "", 0, Rst_Custo_Tabela, ComandoSQL)

            ComandoSQL = String.Empty
            ' With no row, the initial 0 is kept. A value of 0 or below is also returned as 0.
            If Rst_Custo_Tabela.RecordCount > 0 Then
                If Rst_Custo_Tabela.Fields.Item("VL_VENDA").Value > 0 Then
                    Valor_Custo_Medio = Rst_Custo_Tabela.Fields.Item("VL_VENDA").Value
                Else
                    Valor_Custo_Medio = 0
                End If
            End If
            Rst_Custo_Tabela.Close()
            Rst_Custo_Tabela = Nothing

            Get_Valor_Unitario = Valor_Custo_Medio
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                            "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name,
                            "", Nothing)
            ' Returning 0 after an error means Gerar_Nota writes the item at price zero and does
            ' not stop.
            Get_Valor_Unitario = 0
        End Try
    End Function

End Class
