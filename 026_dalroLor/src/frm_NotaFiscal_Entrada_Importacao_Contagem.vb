' Imports counted items for a purchase invoice entry from an Excel worksheet named CONTAGEM into
' TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS. The user picks an .xls file and types a stock nature code,
' which is checked against TBL_CME and fills lbl_CME and lbl_CST. Import then reads the sheet into
' a DataSet, inserts one numbered item per qualifying row, and runs a tax procedure after each
' insert and a totals procedure at the end. The entry code is read from the already open forms
' frm_NotaFiscal_Entrada_Itens and frm_NotaFiscal_Entrada, and the caller name is shared with
' other forms through the globals frm_Nome and frm_Chamou.
Imports System.Data.OleDb
Imports ADODB
Imports System.ComponentModel

Public Class frm_NotaFiscal_Entrada_Importacao_Contagem
    ''' <summary>
    ''' Takes the toolbar images from frm_Principal's shared image list by position, so reordering
    ''' that list changes these buttons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_ExemploLeiaute.Image = frm_Principal.img_Menus.Images(78)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Clears both globals on close, so the next form that reads them does not see this form as the
    ''' caller.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The configured exit key closes the form only without Shift. btn_Sair also ends up here,
    ''' because it sends that same key.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Sair And (e.Shift = False) Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enter is handed to Enter_Tab to move between fields, and Escape closes the form.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case Keys.Enter
                    Call Enter_Tab(Me, e)
                Case Keys.Escape
                    Me.Close()
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Chamou is emptied here so that the Shown handler can fill it from frm_Nome after
    ''' loading.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            frm_Chamou = ""
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the caller only if nothing set it between Load and Shown.
    ''' </summary>
    Private Sub frm_Conferencias_Produtos_Quantidades_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            If (frm_Chamou = "") Then
                frm_Chamou = frm_Nome
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Closes by sending the exit key's description in braces to the form. The KeyDown
            ' handler then closes it, so the button and the keyboard share one path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens in the application folder and lists only .xls files. If the dialog is cancelled, the
    ''' previous path is kept.
    ''' </summary>
    Private Sub btn_PesqArquivo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_PesqArquivo.Click
        Try
            Dim Arquivo As New OpenFileDialog
            Arquivo.Title = "Selecione o Arquivo"
            Arquivo.InitialDirectory = My.Application.Info.DirectoryPath
            Arquivo.Filter = "Arquivo Materiais (*.xls) |*.xls"
            If (Arquivo.ShowDialog() = DialogResult.OK) Then
                txt_Caminho_Arquivo.Text = Arquivo.FileName
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Describes the layout the import expects. The import reads the columns by their header names
    ''' on the CONTAGEM sheet, and CODIGO_ALMOXARIFADO is an optional sixth column.
    ''' </summary>
    Private Sub btn_ExemploLeiaute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ExemploLeiaute.Click
        MsgBox("Leiaute Importação Itens da Nota de Compra:" & vbNewLine & vbNewLine &
               "1º Campo: Código do Produto (Máximo de Nove [ 9 ] Dígitos)." & vbNewLine &
               "2º Campo: Descrição/Nome do Produto (Máximo de Duzentos [ 200 ] Caracteres)." & vbNewLine &
               "3º Campo: Código do Lote (Máximo de Nove [ 9 ] Dígitos)." & vbNewLine &
               "4º Campo: Quantidade Contagem (Máximo de Sete [ 7 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ])." & vbNewLine &
               "5º Campo: Valor do Custo (Máximo de Sete [ 7 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ])." & vbNewLine & vbNewLine &
               "Os Campos Devem Ser Separados por Ponto e Vírgula [ ; ]." & vbNewLine & vbNewLine &
               "Exemplo: " & vbNewLine &
               "001111111;NOME DO PRODUTO;222222222;3333333,33;4444444,44" & vbNewLine & vbNewLine &
               "Observação:" & vbNewLine & vbNewLine &
               "[Nomear a Planilha Excel com o Nome de: CONTAGEM]" & vbNewLine & vbNewLine &
               "[Nomear as Colunas da Planilha Excel Conforme Abaixo:]" & vbNewLine & vbNewLine &
               "Coluna A: CODIGO_PRODUTO" & vbNewLine &
               "Coluna B: NOME_PRODUTO" & vbNewLine &
               "Coluna C: CODIGO_LOTE" & vbNewLine &
               "Coluna D: QUANTIDADE" & vbNewLine &
               "Coluna E: VALOR_CUSTO" & vbNewLine &
               "Coluna F: CODIGO_ALMOXARIFADO", MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub
    Private Sub txt_CME_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME.GotFocus
        Call ComFocus(Me, txt_CME, "Código da Natureza do Estoque.", 0)
    End Sub
    Private Sub txt_CME_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CME.LostFocus
        Call SemFocus(Me, txt_CME, 1)
    End Sub
    Private Sub txt_CME_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_CME.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed key code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CME_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_CME.KeyDown
        Try
            ' The search key opens the same lookup as btn_CME.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CME_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' An empty code shows an error and clears the label but does not cancel, so focus may still
    ''' leave the box.
    ''' </summary>
    Private Sub txt_CME_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_CME.Validating
        Try
            If (txt_CME.Text = "") Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_CME.Text = ""
                Exit Sub
            End If
            ' Text equal to txt_DescCampo is accepted without querying.
            If (txt_CME.Text = txt_DescCampo) Then Exit Sub
            If (IsNumeric(txt_CME.Text)) Then
                ' DoEvents lets the status text paint before the query blocks the form.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Estoque."
                Application.DoEvents()
                Dim MRs As New ADODB.Recordset
                With MRs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Dim Str_Sql As String
                ' The code passes through CLng before concatenation, so only a number reaches the
                ' SQL; for example "0012" becomes 12. Only active rows with CD_TRANSACAO = 1 for
                ' the current company match.
                Str_Sql = "SELECT " &
                          "DS_CME, " &
                          "DS_SITTRIBUTARIA, " &
                          "X_INFORMAR_CONTA_CTB_ENTRADAS " &
                          "FROM DBO.TBL_CME " &
                          "WHERE CD_CME = " & CLng(txt_CME.Text) & " AND " &
                          "(X_ATIVO  = 1) AND " &
                          "(CD_TRANSACAO = 1) AND " &
                          "(CD_EMPRESA = " & Codigo_Empresa & ")"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, MRs, Str_Sql)
                Str_Sql = String.Empty
                ' An unknown code cancels validation, which keeps focus in the box until a valid
                ' code is entered.
                If (MRs.RecordCount = 0) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_CME.Text = MRs.Fields("DS_CME").Value
                    ' A null tax situation shows "CST: ---" instead of failing on the
                    ' concatenation.
                    If Not IsDBNull(MRs.Fields("DS_SITTRIBUTARIA").Value) Then
                        lbl_CST.Text = "CST: " & MRs.Fields("DS_SITTRIBUTARIA").Value
                    Else
                        lbl_CST.Text = "CST: ---"
                    End If
                    ' Passing an empty message removes any earlier error icon.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                End If
                MRs.Close()
                MRs = Nothing
            Else
                lbl_CME.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Naturezada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_CME_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_CME.Click
        Try
            ' Records this form as the caller in frm_Nome before opening frm_PesqCME.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Importar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Importar.Click
        ' Declared outside the Try so the Catch can read the first item number of this import. It
        ' stays empty if the failure happens before numbering, and then nothing is deleted.
        Dim PrimeiroItem As String = ""
        Try
            ' The file must exist and the user must confirm before anything is read or written.
            If Not IO.File.Exists(txt_Caminho_Arquivo.Text) Then
                MsgBox("Arquivo de Importação dos Itens de Compra não Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If (MsgBox("Confirma Importar Arquivo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No) Then Exit Sub
            Dim Selecao As String = ""
            Dim ds As New DataSet()
            Dim Item As String
            Dim bs_itens_compra As New BindingSource
            ' The Jet 4.0 provider with Excel 8.0 properties reads the sheet CONTAGEM$ as a table.
            ' Row 1 supplies the column names used below.
            Selecao = "SELECT * FROM [CONTAGEM$]"
            Dim strConn As String = "Provider=Microsoft.Jet.OleDb.4.0;" + "data source=" + txt_Caminho_Arquivo.Text + ";Extended Properties=Excel 8.0;"
            Dim DC As New OleDbDataAdapter(Selecao, strConn)
            DC.Fill(ds, 0)
            bs_itens_compra.DataSource = ds
            ' Numbering continues from the value Busca_MaxItem gives for CD_ITEM of this entry. If
            ' that value is not numeric, numbering starts at 1.
            Item = Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "CD_ENTRADA = " & frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text)
            If Not IsNumeric(Item) Then Item = 1
            Dim CodMaterial As String = ""
            Dim NomeMaterial As String = ""
            Dim CodLote As String = ""
            Dim CodAlmoxarifado As String = ""
            Dim NrQuantidade As String = ""
            Dim VlUnitario As String = ""
            Dim VlTotal As String = "0"
            Call Loading_Inicia(False)
            PrimeiroItem = Item
            Dim ExisteCodAlmoxarifado As Boolean = False
            ' The almoxarifado column is read only when the first row has exactly six columns.
            ' Otherwise CodAlmoxarifado stays empty and is stored as NULL.
            If ds.Tables(0).Rows.Count > 0 Then
                If ds.Tables(0).Rows(0).ItemArray.Count = 6 Then
                    ExisteCodAlmoxarifado = True
                End If
            End If
            ' Rows whose product code is not numeric, such as blank trailing rows, are skipped and
            ' do not use up an item number.
            For r = 0 To ds.Tables(0).Rows.Count - 1
                If IsNumeric(ds.Tables(0).Rows(r)("CODIGO_PRODUTO").ToString) Then
                    CodMaterial = ds.Tables(0).Rows(r)("CODIGO_PRODUTO").ToString
                    NomeMaterial = ds.Tables(0).Rows(r)("NOME_PRODUTO").ToString
                    NrQuantidade = ds.Tables(0).Rows(r)("QUANTIDADE").ToString
                    CodLote = ds.Tables(0).Rows(r)("CODIGO_LOTE").ToString
                    VlUnitario = ds.Tables(0).Rows(r)("VALOR_CUSTO").ToString
                    ' Total is quantity times cost, and either one that is not numeric counts as
                    ' 0. For example, quantity 3 and cost 2,5 give 7,5, while a blank quantity
                    ' gives 0.
                    VlTotal = CDbl(IIf(IsNumeric(ds.Tables(0).Rows(r)("QUANTIDADE").ToString), ds.Tables(0).Rows(r)("QUANTIDADE").ToString, 0)) * CDbl(IIf(IsNumeric(ds.Tables(0).Rows(r)("VALOR_CUSTO").ToString), ds.Tables(0).Rows(r)("VALOR_CUSTO").ToString, 0))
                    If Not IsNumeric(VlTotal) Then VlTotal = 0
                    If Not IsNumeric(VlUnitario) Then VlUnitario = 0
                    ' Any error reading the almoxarifado column is swallowed, and the row is
                    ' imported with whatever value CodAlmoxarifado already holds.
                    Try
                        If ExisteCodAlmoxarifado = True Then CodAlmoxarifado = ds.Tables(0).Rows(r)("CODIGO_ALMOXARIFADO").ToString
                    Catch
                    End Try
                    If Not IsNumeric(VlUnitario) Then VlUnitario = 0
                    If Not IsNumeric(NrQuantidade) Then NrQuantidade = 0
                    ' A lot that is non-numeric or "0" becomes empty, and the insert then binds it
                    ' as NULL.
                    If Not IsNumeric(CodLote) Then CodLote = ""
                    If (CodLote = "0") Then CodLote = ""
                    ' Codes longer than nine characters are not inserted, but the item number
                    ' still advances. For example, a 10-digit code leaves a gap in CD_ITEM.
                    If (Len(CodMaterial) <= 9) Then
                        If IsNumeric(CodMaterial) Then
                            ' Apostrophes are removed from the product name before it is stored.
                            Dim NomeGravar As String = Replace(NomeMaterial, "'", "")
                            Dim CmdItem As New ADODB.Command
                            With CmdItem
                                .ActiveConnection = CnBanco
                                .CommandType = CommandTypeEnum.adCmdText
                                ' Parameters bind to the ? markers by position, so the Append
                                ' order below must match the column order. DS_OBS and both dates
                                ' are filled in by the SQL itself.
                                .CommandText = "INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ENTRADA, CD_ITEM, CD_MATERIAL, DS_MATERIAL, CD_LOTE, CD_ALMOXARIFADO, CD_USUARIO, CD_USUARIOAT, DS_OBS, NR_QUANTIDADE, VL_TOTAL, VL_UNITARIO, DT_CADASTRO, DT_ATUALIZACAO, CD_CME, DS_CME)" &
                                               "SELECT ?, ?, ?, ?, ?, ?, ?, ?, 'Importado Via Arquivo xls.', ?, ?, ?, GETDATE(), GETDATE(), ?, ?"
                                .Parameters.Append(.CreateParameter("CD_ENTRADA", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, CLng(frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text)))
                                .Parameters.Append(.CreateParameter("CD_ITEM", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, CLng(Item)))
                                .Parameters.Append(.CreateParameter("CD_MATERIAL", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, CLng(CodMaterial)))
                                ' The declared size is at least 1, so an empty name still gets a
                                ' valid length for a variable-length parameter.
                                .Parameters.Append(.CreateParameter("DS_MATERIAL", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(NomeGravar)), NomeGravar))
                                ' Numeric lots and almoxarifados are passed as Long, and anything
                                ' else as DBNull.
                                .Parameters.Append(.CreateParameter("CD_LOTE", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, If(IsNumeric(CodLote), CObj(CLng(CodLote)), DBNull.Value)))
                                .Parameters.Append(.CreateParameter("CD_ALMOXARIFADO", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, If(IsNumeric(CodAlmoxarifado), CObj(CLng(CodAlmoxarifado)), DBNull.Value)))
                                .Parameters.Append(.CreateParameter("CD_USUARIO", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, CLng(Codigo_Usuario)))
                                .Parameters.Append(.CreateParameter("CD_USUARIOAT", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, CLng(Codigo_Usuario)))
                                .Parameters.Append(.CreateParameter("NR_QUANTIDADE", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, CDbl(NrQuantidade)))
                                .Parameters.Append(.CreateParameter("VL_TOTAL", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, CDbl(VlTotal)))
                                .Parameters.Append(.CreateParameter("VL_UNITARIO", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, CDbl(VlUnitario)))
                                ' CLng fails on an empty or non-numeric nature code. That sends
                                ' control to the Catch, which deletes the items already inserted.
                                .Parameters.Append(.CreateParameter("CD_CME", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, CLng(txt_CME.Text)))
                                .Parameters.Append(.CreateParameter("DS_CME", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(lbl_CME.Text)), lbl_CME.Text))
                                .Execute()
                            End With
                            CmdItem = Nothing
                            ' Taxes are calculated per item right after its insert, using the
                            ' entry code from frm_NotaFiscal_Entrada, the item number, the nature
                            ' code and the material.
                            CnBanco.Execute("SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA " & frm_NotaFiscal_Entrada.lbl_Cod.Text & "," & Item & "," & CLng(txt_CME.Text) & "," & CLng(CodMaterial))
                        End If
                    End If
                    ' These values are cleared for the next row. NrQuantidade is reassigned on
                    ' every row, while CodAlmoxarifado changes only when its column exists.
                    VlUnitario = ""
                    CodMaterial = ""
                    CodLote = ""
                    NomeMaterial = ""
                    VlTotal = ""
                    Item += 1
                End If
            Next
            ' DoEvents lets the status text show before the totals procedure runs.
            frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
            Application.DoEvents()
            ' Invoice totals are recalculated once, after every item has been inserted and taxed.
            CnBanco.Execute("SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA " & frm_NotaFiscal_Entrada.lbl_Cod.Text)
            Call Loading_Fim(False)
            MsgBox("Importação Executada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Me.Close()
        Catch Ex As Exception
            Try
                ' On any failure, the items numbered from the first item of this import onwards
                ' are deleted; items that existed before the import are kept. An error raised by
                ' that delete is ignored, so only the original error is reported.
                If IsNumeric(PrimeiroItem) Then
                    ' Only item numbers at or above PrimeiroItem, within this entry, are removed.
                    CnBanco.Execute("DELETE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text & " AND CD_ITEM >= " & CLng(PrimeiroItem))
                End If
            Catch ExDeletar As Exception
            End Try
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
