' Builds a per-user list of material labels in DBO.TMP_MATERIAIS_ETIQUETAS, where every row
' carries Codigo_Usuario so users sharing the table only touch their own rows. Rows come from a
' semicolon-separated text file or are regenerated for materials ticked in the grid, and on
' success the clear, import and quantity actions each finish by calling Carrega_Grid so the grid
' mirrors the table. When the form is shown, the global frm_Chamou tells which document form
' opened it, and that form's key is copied into a filter box before Localizar runs.
Imports System.IO
Imports ADODB

Partial Public Class frm_Materiais_Etiquetas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the label work list: deletes the current user's temporary rows, puts the quantity
    ''' boxes back to their defaults and empties MateriaisPesquisados before reloading the grid. The
    ''' list is created in the Shown handler, which runs before this button can be clicked, so Clear
    ''' finds an existing list.
    ''' </summary>
    Private Sub btn_Limpar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Limpar.Click
        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            ' DoEvents lets the status bar repaint before the synchronous DELETE holds the UI
            ' thread.
            Application.DoEvents()

            ' The CD_USUARIO filter limits the delete to this user's rows, so other users' pending
            ' labels in the shared table stay.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ETIQUETAS WHERE CD_USUARIO = " & Codigo_Usuario)

            Type_Cast(Me)

            ' One label per material is the starting quantity that Importar_Produtos and the
            ' quantity button read from txt_NrEtiquetas; txt_NrEtiquetas_Branco goes back to 0.
            txt_NrEtiquetas.Text = 1
            txt_NrEtiquetas_Branco.Text = 0
            '---------------------------------------------------------------------------------------
            'Código originário do Painel Informações Extras.
            '---------------------------------------------------------------------------------------
            MateriaisPesquisados.Clear()
            '---------------------------------------------------------------------------------------
            'Final do Código.
            '---------------------------------------------------------------------------------------
            Carrega_Grid()

            Exit Sub

        Catch ex As Exception
            ' The reflected method name is appended so the error report identifies which handler
            ' failed, alongside the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the global frm_Chamou to learn which form opened this one, copies that form's lbl_Cod
    ''' into the matching filter box, shows its number or issue details in a label and runs
    ''' Localizar. An empty or unknown caller matches no Case, so nothing is pre-filled.
    ''' </summary>
    Private Sub frm_Materiais_Etiquetas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Select Case frm_Chamou
                Case "frm_NotaFiscal_Entrada"
                    txt_NFEntrada.Text = frm_NotaFiscal_Entrada.lbl_Cod.Text
                    ' The "0000000" format pads the number to seven digits, so document 123 shows
                    ' as "Nota Fiscal Nr.: 0000123".
                    lbl_NFEntrada.Text = "Nota Fiscal Nr.: " & Format(CDbl(frm_NotaFiscal_Entrada.txt_Documento.Text), "0000000")
                    Localizar()
                Case "frm_Notas_Faturamento"
                    txt_NFVenda.Text = frm_Notas_Faturamento.lbl_Cod.Text
                    ' The key is copied either way, but the caption and Localizar only happen when
                    ' the document number is numeric.
                    If IsNumeric(frm_Notas_Faturamento.ed_Documento.Text) Then
                        lbl_NFVenda.Text = "Nota Fiscal Nr.: " & Format(CDbl(frm_Notas_Faturamento.ed_Documento.Text), "0000000")
                        Localizar()
                    End If
                Case "frm_Outras_Notas"
                    txt_NFOutras.Text = frm_Outras_Notas.lbl_Cod.Text
                    If IsNumeric(frm_Outras_Notas.ed_Documento.Text) Then
                        lbl_NFOutras.Text = "Nota Fiscal Nr.: " & Format(CDbl(frm_Outras_Notas.ed_Documento.Text), "0000000")
                        Localizar()
                    End If
                Case "frm_Pedidos"
                    txt_Pedido.Text = frm_Pedidos.lbl_Cod.Text
                    ' For orders the guard is on the order code itself, and the label combines the
                    ' issue date in dd/MM/yyyy form with the customer text.
                    If IsNumeric(frm_Pedidos.lbl_Cod.Text) Then
                        lbl_Pedido.Text = "Emitido Em.: " & Format(CDate(frm_Pedidos.txt_DtEmissao.Text), "dd/MM/yyyy") & _
                            "    Entidade: " & frm_Pedidos.txt_Cliente.Text
                        Localizar()
                    End If
            End Select
            ' Emptied after use so the caller marker is consumed once and is not read as a new
            ' caller later.
            frm_Chamou = ""
            '---------------------------------------------------------------------------------------
            'Código originário do Painel Informações Extras.
            '---------------------------------------------------------------------------------------
            MateriaisPesquisados = New List(Of String)
            '---------------------------------------------------------------------------------------
            'Final do Código.
            '---------------------------------------------------------------------------------------
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Imports a text file where each line is "code;price". A line counts only when splitting on
    ''' ';' yields exactly two fields, the code has at most nine characters and both fields are
    ''' numeric; each such line copies the material from DBO.SEL_MATERIAIS into the temporary table
    ''' with the file price and the current label quantity. Lines failing any check, blank lines
    ''' included, are skipped without notice, and a code absent from SEL_MATERIAIS inserts nothing
    ''' because the SELECT returns no rows.
    ''' </summary>
    Private Sub Importar_Produtos(ByVal Ds_Arquivo As String)
        Try

            ' A missing file only produces a warning; the table and grid are left as they were.
            If File.Exists(Ds_Arquivo) = False Then
                MsgBox("Arquivo de Importação dos Materiais não Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim Ds_Codigo_Material As String = ""
            ' Using closes the reader even when an INSERT throws and control jumps to the Catch.
            Using oArquivo As StreamReader = IO.File.OpenText(Ds_Arquivo)
            Dim Conteudo_Linha As String = oArquivo.ReadLine()
            Dim Vetor_Linha As String()
            Dim Codigo_Material As String
            Dim Valor_Venda As String

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Dados."
            Application.DoEvents()

            ' Paired with the Loading_Fim call after the loop.
            Loading_Inicia(False)

            ' ReadLine returns Nothing at end of file, which ends the loop; the first line is read
            ' before entering it.
            While Not Conteudo_Linha Is Nothing

                Vetor_Linha = Split(Conteudo_Linha, ";")

                ' Example: "999;7777,55" splits into "999" and "7777,55" and goes on; "999;10;2"
                ' has three fields and "999" alone has one, so both are skipped.
                If Vetor_Linha.Length = 2 Then

                    Codigo_Material = Vetor_Linha(0)
                    Valor_Venda = Vetor_Linha(1)

                    ' IsNumeric follows the current culture, so a comma decimal such as "7777,55"
                    ' is accepted where the comma is the decimal separator.
                    If Len(Codigo_Material) <= 9 AndAlso IsNumeric(Codigo_Material) And IsNumeric(Valor_Venda) Then

                        Ds_Codigo_Material = "CD_MATERIAL = " & Codigo_Material

                        ' Inside this branch Valor_Venda is already numeric and non-empty, so IIf
                        ' picks the file price, with the comma turned into a dot for SQL
                        ' ("7777,55" becomes 7777.55). The label quantity goes through CDbl and
                        ' the same swap, so "2" is written as 2. Each line is its own Execute, so
                        ' rows inserted before a failure remain in the table.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS (" & _
                                                  "CD_MATERIAL, " & _
                                                  "CD_USUARIO, " & _
                                                  "CD_IDENTIFICACAO, " & _
                                                  "CD_INTELIGENTE, " & _
                                                  "CD_CODBARRA, " & _
                                                  "CD_UNIDADE, " & _
                                                  "DS_UNIDADE, " & _
                                                  "DS_MATERIAL, " & _
                                                  "VL_VENDA, " & _
                                                  "NR_QUANTIDADE, " & _
                                                  "DS_CODBARRA" & _
                                                  ")" & _
                                                  "SELECT " & _
                                                  "CD_MATERIAL, " & _
                                                  Codigo_Usuario & ", " & _
                                                  "CD_IDENTIFICACAO, " & _
                                                  "CD_INTELIGENTE, " & _
                                                  "CD_CODBARRA, " & _
                                                  "CD_UNIDADE, " & _
                                                  "DS_ABREVIATURA, " & _
                                                  "DS_MATERIAL, " & _
                                                  IIf(Valor_Venda <> "", Replace(Valor_Venda, ",", "."), "VL_VENDA") & ", " & _
                                                  Replace(CStr(CDbl(txt_NrEtiquetas.Text)), ",", ".") & " ,DS_CODBARRA " & _
                                                  "FROM DBO.SEL_MATERIAIS WHERE (" & Ds_Codigo_Material & ")")

                    End If
                End If

                ' Cleared on every pass so nothing from one line carries into the next.
                Valor_Venda = ""
                Codigo_Material = ""

                Conteudo_Linha = oArquivo.ReadLine()
            End While
            End Using

            ' Runs once after the whole file and turns NULL barcodes into '' across all of this
            ' user's rows, not only the ones just imported.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET CD_CODBARRA = '' WHERE CD_CODBARRA IS NULL AND CD_USUARIO = " & Codigo_Usuario)

            Loading_Fim(False)

            '---------------------------------------------------------------------------------------
            'Código originário do Painel Informações Extras.
            '---------------------------------------------------------------------------------------
            txt_NrEtiquetas.Text = 1
            '---------------------------------------------------------------------------------------
            'Final do Código.
            '---------------------------------------------------------------------------------------
            Carrega_Grid()

            Exit Sub

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the picker at the application folder and imports only when the user confirms with OK;
    ''' cancelling changes nothing. The "*.txt*" pattern also lists files whose extension starts
    ''' with txt.
    ''' </summary>
    Private Sub btn_LocalizarArquivo_Click(sender As System.Object, e As System.EventArgs) Handles btn_LocalizarArquivo.Click
        Try
            Dim odlgArquivo As New OpenFileDialog()
            odlgArquivo.Title = "Selecione o Arquivo"
            odlgArquivo.InitialDirectory = My.Application.Info.DirectoryPath
            odlgArquivo.Filter = "Arquivo Materiais (*.txt*) |*.txt*"

            If odlgArquivo.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Importar_Produtos(odlgArquivo.FileName)
            End If

            Exit Sub

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ExemploLayout_Click(sender As System.Object, e As System.EventArgs) Handles btn_ExemploLayout.Click

        ' The nine-digit limit stated here matches the Len check in Importar_Produtos, and the
        ' sample line "999;7777,55" passes that method's checks.
        MsgBox("Layout Importação Etiquetas" & vbNewLine & vbNewLine & _
                       "1º Campo: Código do Produto (Máximo de Nove [ 9 ] Dígitos)." & vbNewLine & _
                       "2º Campo: Valor de Venda (Máximo de Sete [ 7 ] Casas Decimais Separado por Vírgula [ , ])." & vbNewLine & vbNewLine & _
                       "Os Campos Devem Ser Separados por Ponto e Vírgula [ ; ]." & vbNewLine & vbNewLine & _
                       "Exemplo: " & vbNewLine & "999;7777,55", MsgBoxStyle.Information, My.Application.Info.Title)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Sets every ticked material to exactly N labels, N being txt_NrEtiquetas. For each row with
    ''' X_IMPRIMIR checked, the user's rows for that material are deleted, N copies are inserted
    ''' from DBO.SEL_MATERIAIS with NR_QUANTIDADE = N, and the quantity is set to N again; with N =
    ''' 3 a material ends with three rows of quantity 3. Prices come from SEL_MATERIAIS, so a price
    ''' taken from an imported file is replaced.
    ''' </summary>
    Private Sub btn_Atualizar_Qtde_Etiquetas_Click(sender As Object, e As System.EventArgs) Handles btn_Atualizar_Qtde_Etiquetas.Click
        Try

            ' The numeric check before keeps this comparison from throwing; VB then compares the
            ' text with 0 as a number, so "0" or a negative value stops here.
            If IsNumeric(txt_NrEtiquetas.Text) = False Then Exit Sub
            If txt_NrEtiquetas.Text <= 0 Then Exit Sub
            If MsgBox("Confirma Atualizar Quantidade de Todas as Etiquetas selecionadas para impressão para " & txt_NrEtiquetas.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            Loading_Inicia(False)

            '--------------------------------------------------------------------------------
            ' ==================  N U N C A   M O D I F I Q U E   E S T A   L I N H A  ================
            '--------------------------------------------------------------------------------
            If dgv_Pesquisa.IsCurrentCellDirty = True Or Ds_Pesquisa.HasChanges Then
                ' EndEdit commits a checkbox the user has just clicked, so the X_IMPRIMIR values
                ' read in the loop below include it.
                dgv_Pesquisa.EndEdit()
                Dim Dt_Comando As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter)
                Dim Ds_Mudanca As DataTable = Ds_Pesquisa.Tables(0).GetChanges
            End If
            '--------------------------------------------------------------------------------

            For i = 0 To dgv_Pesquisa.RowCount - 1
                If dgv_Pesquisa.Rows(i).Cells("X_IMPRIMIR").Value = True Then
                    ' The row is highlighted while it is processed and unhighlighted at the end of
                    ' its iteration.
                    dgv_Pesquisa.Rows(i).Selected = True

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Material Selecionado."
                    Application.DoEvents()
                    ' Deleting first makes the action repeatable: pressing the button twice with
                    ' the same N leaves N rows for the material, not 2N.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ETIQUETAS WHERE CD_MATERIAL = " & dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                    '---------------------------------------------------------------------------------------------------------------------------
                    'Com Base na Quatidade Informada na Tela, Gerará Esta Qtde de Códigos de Barras para Cada Produto Selecionado.
                    '---------------------------------------------------------------------------------------------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Novas Etiquetas."
                    Application.DoEvents()
                    ' The Double bound is narrowed to Integer with banker's rounding, so "2,5"
                    ' gives 2 copies and "3,5" gives 4.
                    For j As Integer = 1 To CDbl(txt_NrEtiquetas.Text)
                        ' Each copy reads VL_VENDA and the other columns from SEL_MATERIAIS by
                        ' CD_MATERIAL; the quantity text has its comma replaced by a dot so it is
                        ' valid SQL numeric syntax.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS (" & _
                                                  "CD_MATERIAL, " & _
                                                  "CD_USUARIO, " & _
                                                  "CD_IDENTIFICACAO, " & _
                                                  "CD_INTELIGENTE, " & _
                                                  "CD_CODBARRA, " & _
                                                  "CD_UNIDADE, " & _
                                                  "DS_UNIDADE, " & _
                                                  "DS_MATERIAL, " & _
                                                  "VL_VENDA, " & _
                                                  "NR_QUANTIDADE, " & _
                                                  "DS_CODBARRA" & _
                                                  ")" & _
                                                  "SELECT " & _
                                                  "CD_MATERIAL, " & _
                                                  Codigo_Usuario & ", " & _
                                                  "CD_IDENTIFICACAO, " & _
                                                  "CD_INTELIGENTE, " & _
                                                  "CD_CODBARRA, " & _
                                                  "CD_UNIDADE, " & _
                                                  "DS_ABREVIATURA, " & _
                                                  "DS_MATERIAL, " & _
                                                  "VL_VENDA, " & _
                                                  Replace(txt_NrEtiquetas.Text, ",", ".") & " ,DS_CODBARRA " & _
                                                  "FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value & ")")
                    Next
                    '---------------------------------------------------------------------------------------------------------------------------
                    'Terminado o Processo de Inclusão das Etiquetas, Atualizará a Quantidade Para o Número de Impressões Desejado Pelo Usuário.
                    '---------------------------------------------------------------------------------------------------------------------------
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidades."
                    Application.DoEvents()
                    ' Covers every row of this material for the user, so all its copies carry
                    ' NR_QUANTIDADE = N.
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET" & _
                                              " NR_QUANTIDADE = " & Replace(txt_NrEtiquetas.Text, ",", ".") & _
                                              " WHERE CD_MATERIAL = " & dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                    '---------------------------------------------------------------------------------------------------------------------------
                    dgv_Pesquisa.Rows(i).Selected = False
                End If
            Next
            '---------------------------------------------------------------------------------------------------------------------------
            'Atualiza Informações Extras com o Código do Pedido.
            '---------------------------------------------------------------------------------------------------------------------------
            If IsNumeric(txt_Pedido.Text) = True Then
                ' The order code is written to all of the user's rows, ticked or not, whenever the
                ' order box holds a number; the three invoice blocks below follow the same rule
                ' for their own columns, so several codes can be stamped in one run.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Código Pedido."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET" & _
                                          " CD_PEDIDO = " & txt_Pedido.Text & _
                                          " WHERE CD_USUARIO = " & Codigo_Usuario)
            End If
            '---------------------------------------------------------------------------------------------------------------------------
            'Atualiza Informações Extras com o Código da Nota Fiscal de Entrada.
            '---------------------------------------------------------------------------------------------------------------------------
            If IsNumeric(txt_NFEntrada.Text) = True Then
                ' Same stamping for the entry invoice code taken from txt_NFEntrada, again over
                ' every row of the user.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Código NF Entrada."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET" & _
                                          " CD_NF_ENTRADA = " & txt_NFEntrada.Text & _
                                          " WHERE CD_USUARIO = " & Codigo_Usuario)
            End If
            '---------------------------------------------------------------------------------------------------------------------------
            'Atualiza Informações Extras com o Código da Nota Fiscal de Venda.
            '---------------------------------------------------------------------------------------------------------------------------
            If IsNumeric(txt_NFVenda.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Código NF Venda."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET" & _
                                          " CD_NF_VENDA = " & txt_NFVenda.Text & _
                                          " WHERE CD_USUARIO = " & Codigo_Usuario)
            End If
            '---------------------------------------------------------------------------------------------------------------------------
            'Atualiza Informações Extras com o Código de Outras Notas Fiscais.
            '---------------------------------------------------------------------------------------------------------------------------
            If IsNumeric(txt_NFOutras.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Código Outras NF."
                Application.DoEvents()
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET" & _
                                          " CD_NF_OUTRAS = " & txt_NFOutras.Text & _
                                          " WHERE CD_USUARIO = " & Codigo_Usuario)
            End If
            '---------------------------------------------------------------------------------------------------------------------------
            Loading_Fim(False)

            ' Reloading after Loading_Fim shows the regenerated rows and stamped codes.
            Carrega_Grid()

            ' Reached only when every step above succeeded.
            frm_Principal.st_Status.Text = "Pronto."

            Exit Sub

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads NR_TIPO_EMPRESA for Codigo_Empresa from DBO.TBL_EMPRESAS into the shared
    ''' Cod_Tipo_Empresa. Rc_Empresa and RcConfiguracao_Empresa refer to the same Recordset object,
    ''' so the one set up here and passed to Abrir_RecordSet is the one read and closed below. If no
    ''' company row matches, reading a field at EOF raises an ADO error that lands in the Catch.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Empresa."
            Application.DoEvents()

            Dim RcConfiguracao_Empresa As New Recordset
            Dim DsSql As String
            Dim Rc_Empresa As Recordset

            Rc_Empresa = RcConfiguracao_Empresa
            With Rc_Empresa
                .ActiveConnection = ConexaoBd.CnBanco
                ' The client-side cursor is chosen before the recordset is opened, as ADO requires
                ' the cursor location to be set before Open.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            DsSql = "SELECT NR_TIPO_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RcConfiguracao_Empresa, DsSql)
            DsSql = String.Empty

            '---------------- Configurações Gerais --------------
            Cod_Tipo_Empresa = Rc_Empresa.Fields("NR_TIPO_EMPRESA").Value
            '----------------------------------------------------

            Rc_Empresa.Close()
            RcConfiguracao_Empresa = Nothing
            Rc_Empresa = Nothing

            Exit Sub

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each filter box hands its focus events to ComFocus and SemFocus with a hint text, and its
    ''' KeyPress replaces the typed character with what NumerosP, Numeros or Letras return.
    ''' </summary>
    Private Sub txt_CodProduto_Inicial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_CodProduto_Inicial.GotFocus
        ComFocus(Me, txt_CodProduto_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    ''' <summary>
    ''' The product code boxes use NumerosP, while the date boxes below use Numeros.
    ''' </summary>
    Private Sub txt_CodProduto_Inicial_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodProduto_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CodProduto_Inicial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_CodProduto_Inicial.LostFocus
        SemFocus(Me, txt_CodProduto_Inicial, 1)
    End Sub

    ''' <summary>
    ''' Leaving the start code copies it into the end code, so typing 100 gives the one-item range
    ''' 100 to 100 until the end box is edited; nothing is copied while the box still equals
    ''' txt_DescCampo.
    ''' </summary>
    Private Sub txt_CodProduto_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CodProduto_Inicial.Validating
        If Not txt_CodProduto_Inicial.Text = txt_DescCampo Then txt_CodProduto_Final.Text = txt_CodProduto_Inicial.Text
    End Sub

    Private Sub txt_CodProduto_Final_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_CodProduto_Final.GotFocus
        ComFocus(Me, txt_CodProduto_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_CodProduto_Final_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodProduto_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CodProduto_Final_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_CodProduto_Final.LostFocus
        SemFocus(Me, txt_CodProduto_Final, 1)
    End Sub

    Private Sub txt_CodProduto_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CodProduto_Final.Validating
        ' Only a blank end code is refilled from the start code, so an end value the user typed is
        ' kept.
        If Trim(txt_CodProduto_Final.Text) = "" AndAlso Not txt_CodProduto_Inicial.Text = txt_DescCampo Then txt_CodProduto_Final.Text = txt_CodProduto_Inicial.Text
    End Sub

    Private Sub txt_CodBarras_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_CodBarras.GotFocus
        ComFocus(Me, txt_CodBarras, "Código de Barras do Material.", 0)
    End Sub

    ''' <summary>
    ''' The barcode, identification and smart-code boxes all pass through Letras with False.
    ''' </summary>
    Private Sub txt_CodBarras_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodBarras.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CodBarras_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_CodBarras.LostFocus
        SemFocus(Me, txt_CodBarras, 1)
    End Sub

    Private Sub txt_CodIdentificacao_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_CodIdentificacao.GotFocus
        ComFocus(Me, txt_CodIdentificacao, "Código de Identificação do Material.", 0)
    End Sub

    Private Sub txt_CodIdentificacao_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodIdentificacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CodIdentificacao_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_CodIdentificacao.LostFocus
        SemFocus(Me, txt_CodIdentificacao, 1)
    End Sub

    Private Sub txt_NrCod_Inteligente_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrCod_Inteligente.GotFocus
        ComFocus(Me, txt_NrCod_Inteligente, "Código Inteligente do Material.", 0)
    End Sub

    Private Sub txt_NrCod_Inteligente_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCod_Inteligente.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrCod_Inteligente_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrCod_Inteligente.LostFocus
        SemFocus(Me, txt_NrCod_Inteligente, 1)
    End Sub

    Private Sub txt_DtAlteracao_Inicio_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtAlteracao_Inicio.GotFocus
        ComFocus(Me, txt_DtAlteracao_Inicio, "Data Alteração Inicial.", 0)
    End Sub

    Private Sub txt_DtAlteracao_Inicio_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtAlteracao_Inicio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtAlteracao_Inicio_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtAlteracao_Inicio.LostFocus
        SemFocus(Me, txt_DtAlteracao_Inicio, 1)
    End Sub

    ''' <summary>
    ''' A non-blank start date must pass Format_Data; on failure e.Cancel keeps focus in the box and
    ''' the Provider_Erro calls are skipped. A valid date is copied to the end date, and blanking
    ''' the start date blanks the end date too, so the range is either empty or starts with both
    ''' ends equal. Provider_Erro then receives an empty message for both boxes.
    ''' </summary>
    Private Sub txt_DtAlteracao_Inicio_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtAlteracao_Inicio.Validating
        Try

            If Not Trim(txt_DtAlteracao_Inicio.Text) = "" Then
                If Not Format_Data(txt_DtAlteracao_Inicio, txt_DtAlteracao_Inicio.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtAlteracao_Fim.Text = txt_DtAlteracao_Inicio.Text
                End If
            Else
                txt_DtAlteracao_Fim.Text = ""
            End If

            Provider_Erro(frm_Principal.ErrorProvider, txt_DtAlteracao_Inicio, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtAlteracao_Fim, "", ErrorIconAlignment.MiddleLeft)

            Exit Sub

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtAlteracao_Fim_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtAlteracao_Fim.GotFocus
        ComFocus(Me, txt_DtAlteracao_Fim, "Data Alteração Final.", 0)
    End Sub

    Private Sub txt_DtAlteracao_Fim_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtAlteracao_Fim.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtAlteracao_Fim_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtAlteracao_Fim.LostFocus
        SemFocus(Me, txt_DtAlteracao_Fim, 1)
    End Sub

End Class
