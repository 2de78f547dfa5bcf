' Handles the label form's lookup fields (price table, lot, promotion), the promotion date fields,
' the import of a barcode collector text file and the refresh of quantities from available stock.
' Each text field follows one pattern: GotFocus and LostFocus go to Procedures.ComFocus and
' SemFocus, KeyPress filters keys through Funcoes.Numeros, the search key in
' Variaveis.Cd_Campo_Pesq runs the matching button's click, and Validating checks the code against
' the database through CnBanco. The collector import writes rows into TMP_MATERIAIS_ETIQUETAS,
' keyed by barcode and Variaveis.Codigo_Usuario, and then calls Carrega_Grid. The stock button
' later overwrites those same rows and the grid cells. The shared flag Limpar_TMP decides whether
' an import first deletes the user's existing rows.
Imports System.IO
Imports System.ComponentModel

Partial Public Class frm_Materiais_Etiquetas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the key held in Variaveis.Cd_Campo_Pesq opens the price table search, the same path as
    ''' clicking the button; every other key passes through untouched.
    ''' </summary>
    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                btn_Tabela_Preco_Click(sender, e)

            End If
        Catch ex As Exception

            ' The handler's own name is added to the message, so the error report shows which
            ' event failed.
            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Tabela_Preco_Click(sender As System.Object, e As System.EventArgs) Handles btn_Tabela_Preco.Click

        Try

            ' The shared Variaveis.frm_Nome is written before the search form opens, so the value
            ' with the "_TabelaDePrecos" suffix is already in place when Centra_Pesquisa runs.
            Variaveis.frm_Nome = Me.Name + "_TabelaDePrecos"
            Call Procedures.Centra_Pesquisa(frm_PesqTabela_Preco, "", False, False)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#Region "CÓDIGO DO LOTE"

    Private Sub txt_Lote_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Lote.GotFocus

        Call Procedures.ComFocus(Me, txt_Lote, "Código do Lote.", 0)

    End Sub

    Private Sub txt_Lote_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' Each typed character is swapped for whatever Funcoes.Numeros returns for its character
        ' code, so the rule for which keys get through lives in that function.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Lote.LostFocus

        Call Procedures.SemFocus(Me, txt_Lote, 1)

    End Sub

    Private Sub txt_Lote_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating

        Try

            ' When the text equals Variaveis.txt_DescCampo the lookup is skipped, and the label
            ' and error icon keep their current state.
            If txt_Lote.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Text that is not numeric, empty text included, goes to the Else branch: the label
            ' and icon are cleared and e.Cancel is left False, so a blank lot field is accepted.
            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' CursorLocation 3 is ADO's client-side cursor, which reports a real
                    ' RecordCount; the zero-row test below depends on that count.
                    .CursorLocation = 3

                    Sql = "SELECT CD_LOTE, DS_LOTE, CD_SAFRA, DS_SAFRA, DS_ESPECIE, DS_NOME_TECNICO_EMBARQUE, DS_PENEIRA, DS_CERTIFICADO" +
                          " FROM DBO.SEL_LOTES" +
                          " WHERE CD_LOTE = " + txt_Lote.Text

                    Call Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = String.Empty
                    ' With no matching lot, the error icon and e.Cancel = True keep focus in the
                    ' field until the user enters a valid code or clears it.
                    If .RecordCount = 0 Then

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Lote.Text = .Fields("DS_LOTE").Value
                        ' The empty message removes any icon left over from an earlier failed
                        ' attempt.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)

                    End If
                    ' The recordset is closed and dropped on every validation, and a new one is
                    ' built on the next.
                    .Close()

                End With
                Rst = Nothing
            Else
                lbl_Lote.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Lote_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Lote.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then

                ' Same search-key shortcut as the price table field, here opening the lot search.
                btn_Lote_Click(sender, e)

            End If
        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Lote_Click(sender As Object, e As System.EventArgs) Handles btn_Lote.Click

        Try

            ' Unlike the price table search, both frm_Chamou and frm_Nome get the plain form name,
            ' with no suffix.
            Variaveis.frm_Chamou = Me.Name
            Variaveis.frm_Nome = Me.Name

            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "CÓDIGO DA PROMOÇÃO"

    Private Sub txt_Promocao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Promocao.GotFocus

        Call Procedures.ComFocus(Me, txt_Promocao, "Código da Promoção.", 0)

    End Sub

    Private Sub txt_Promocao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Promocao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Promocao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Promocao.LostFocus

        Call Procedures.SemFocus(Me, txt_Promocao, 1)

    End Sub

    Private Sub txt_Promocao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Promocao.Validating

        Try

            ' Follows the lot validation step by step, but looks up TBL_MATERIAIS_PROMOCAO_NOME
            ' and fills lbl_Promocao.
            If txt_Promocao.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Promocao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Promoção."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String = ""
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    Sql = "SELECT CD_NOME_PROMOCAO, DS_NOME_PROMOCAO" +
                          " FROM DBO.TBL_MATERIAIS_PROMOCAO_NOME" +
                          " WHERE CD_NOME_PROMOCAO = " + txt_Promocao.Text

                    Call Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = String.Empty
                    If .RecordCount = 0 Then

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' An unknown promotion code cancels validation, so focus stays until the
                        ' code is corrected or cleared.
                        e.Cancel = True

                    Else

                        lbl_Promocao.Text = .Fields("DS_NOME_PROMOCAO").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "", ErrorIconAlignment.MiddleLeft)

                    End If
                    .Close()

                End With
                Rst = Nothing
            Else
                lbl_Promocao.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Promocao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Promocao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Promocao.KeyDown

        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' Same search-key shortcut, routed to the promotion search.
                btn_Promocao_Click(sender, e)
            End If
        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Promocao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Promocao.Click

        Try

            ' The suffixed name is stored in frm_Nome and also passed to Centra_Pesquisa as its
            ' second argument, whereas the price table call passes an empty string.
            Variaveis.frm_Nome = Me.Name + "_Nome_Promocao"
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, Variaveis.frm_Nome, False, False)

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "DATAS DAS PROMOÇÕES"

    Private Sub txt_DtInicio_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicio.GotFocus

        Call Procedures.ComFocus(Me, txt_DtInicio, "Data de Início da Promoção.", 0)

    End Sub

    Private Sub txt_DtInicio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicio.KeyPress
        ' Only characters let through by Funcoes.Numeros reach the date box, so turning the input
        ' into a date is left to Funcoes.Format_Data in Validating.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicio_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicio.LostFocus

        Call Procedures.SemFocus(Me, txt_DtInicio, 1)

    End Sub

    Private Sub txt_DtInicio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicio.Validating

        Try

            ' A blank start date is accepted; a date that is filled in must pass Format_Data,
            ' which receives the textbox itself, or focus stays in the field.
            If Trim(txt_DtInicio.Text) <> "" Then
                If Not Funcoes.Format_Data(txt_DtInicio, txt_DtInicio.Text) Then e.Cancel = True
            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtFim_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtFim.GotFocus

        Call Procedures.ComFocus(Me, txt_DtFim, "Data Alteração Inicial.", 0)

    End Sub

    Private Sub txt_DtFim_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFim.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFim_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtFim.LostFocus

        Call Procedures.SemFocus(Me, txt_DtFim, 1)

    End Sub

    Private Sub txt_DtFim_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtFim.Validating

        Try

            If Trim(txt_DtFim.Text) <> "" Then
                ' Same rule as the start date: blank passes, anything else must satisfy
                ' Format_Data.
                If Not Funcoes.Format_Data(txt_DtFim, txt_DtFim.Text) Then e.Cancel = True
            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "COLETOR"

    ''' <summary>
    ''' Reads the file one line at a time, each line split on commas into barcode and quantity.
    ''' Example: "7891234567890,5" gives two parts; the 13-digit barcode and 1-character quantity
    ''' pass the layout test, so either 5 is added to the user's existing row for that barcode or a
    ''' new row is inserted. A line such as "7891234567890,2,5" splits into three parts, fails the
    ''' Length = 2 test and is skipped without being counted in Ocorrencia.
    ''' </summary>
    Private Sub Importar_Produtos_Coletor(Ds_Arquivo As String)

        ' Declared outside the Try so the Catch block can close the reader if the import fails
        ' partway.
        Dim VSinN_Linhas As StreamReader = Nothing

        Try

            If Not File.Exists(Ds_Arquivo) Then

                MsgBox("Arquivo de Importação da Contagem não Localizado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Else

                ' Answering No leaves before the file is opened or the temp table is touched.
                If MsgBox("Confirma Importar Arquivo do Coletor?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Dim VNmProdutos As String = ""
                Dim VSin_Linhas As String

                VSinN_Linhas = File.OpenText(Ds_Arquivo)

                ' The first line is read before the loop and each pass ends by reading the next,
                ' so ReadLine returning Nothing at end of file stops the loop.
                VSin_Linhas = VSinN_Linhas.ReadLine()

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Dados."
                Application.DoEvents()

                Call Procedures.Loading_Inicia(False)

                ' When Limpar_TMP is True, the current user's rows are deleted and the import
                ' replaces the list. When it is False, imported quantities merge into rows already
                ' there. The flag is set True at the end of each completed import.
                If Limpar_TMP Then
                    CnBanco.Execute("DELETE FROM TMP_MATERIAIS_ETIQUETAS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)
                End If

                Dim VSnArray() As String
                Dim VCd_CodBarras As String
                Dim Ocorrencia As Integer = 0
                Dim VNr_Quantidade As String

                While Not VSin_Linhas Is Nothing

                    VSnArray = Split(VSin_Linhas, ",")

                    If VSnArray.Length = 2 Then

                        VCd_CodBarras = VSnArray(0)
                        VNr_Quantidade = VSnArray(1)

                        'VERIFICA SE ESTÁ DENTRO DO LAYOUT OK --> LAYOUT DEFINIDO: 13 DÍGITOS DE CÓDIGO DE BARRA E 7 DE QUANTIDADE
                        If (VNr_Quantidade.Length > 7) Or (VCd_CodBarras.Length > 13) Or (Not IsNumeric(VCd_CodBarras)) Or (Not IsNumeric(VNr_Quantidade)) Then
                            ' The skipped line must read the next one itself, because Continue
                            ' While jumps past the read at the bottom of the loop; without it the
                            ' same line would be tested forever.
                            Ocorrencia += 1
                            VSin_Linhas = VSinN_Linhas.ReadLine()
                            Continue While
                        End If

                        If Len(VCd_CodBarras) <= 13 Then

                            VNmProdutos = "CD_CODBARRA = '" + VCd_CodBarras + "'"
                            ' Busca_Count on barcode plus user picks UPDATE or INSERT, so repeated
                            ' barcodes add up: lines "789…,3" and "789…,2" leave one row with
                            ' quantity 5.
                            If Funcoes.Busca_Count("TMP_MATERIAIS_ETIQUETAS", VNmProdutos & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario) > 0 Then
                                CnBanco.Execute("UPDATE TMP_MATERIAIS_ETIQUETAS SET NR_QUANTIDADE = (NR_QUANTIDADE +  " & Replace(VNr_Quantidade, ",", ".") & "), " &
                                                " CD_USUARIO = " & Variaveis.Codigo_Usuario & " WHERE CD_CODBARRA = '" & VCd_CodBarras & "' AND CD_USUARIO = " & Variaveis.Codigo_Usuario)
                            Else
                                ' The row is copied from SEL_MATERIAIS for the matching barcode,
                                ' with the user code and file quantity added as constants. If no
                                ' material has that barcode, the SELECT returns nothing and no row
                                ' is inserted, with no count or message.
                                CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS " &
                                                "(CD_MATERIAL,     CD_USUARIO,         CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_UNIDADE, DS_UNIDADE,     DS_MATERIAL, VL_VENDA,     NR_QUANTIDADE, DS_CODBARRA)" &
                                                "SELECT                                   CD_MATERIAL, " & Variaveis.Codigo_Usuario & ", " &
                                                "CD_IDENTIFICACAO, CD_INTELIGENTE, CD_CODBARRA, CD_UNIDADE, DS_ABREVIATURA, DS_MATERIAL, VL_VENDA, " &
                                                Replace(VNr_Quantidade, ",", ".") & " ," &
                                                "DS_CODBARRA FROM DBO.SEL_MATERIAIS WHERE (" & VNmProdutos & ")")
                            End If
                        End If
                    End If
                    ' The fields are reset before the next line is read at the bottom of the loop.
                    VNr_Quantidade = ""
                    VCd_CodBarras = ""
                    VSin_Linhas = VSinN_Linhas.ReadLine()
                End While
                VSinN_Linhas.Close()
                MsgBox("Importação Finalizada!", MsgBoxStyle.Information, My.Application.Info.Title)
                ' The count of lines rejected by the layout test is reported after the completion
                ' message, and only when it is above zero.
                If Ocorrencia > 0 Then MsgBox(Ocorrencia & " Linhas Não Obedeciam o Layout e Foram Ignoradas na Importação.", MsgBoxStyle.Information, My.Application.Info.Title)

                ' Any NULL barcode in this user's rows becomes an empty string before the grid is
                ' reloaded.
                CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET CD_CODBARRA = '' WHERE CD_CODBARRA IS NULL AND CD_USUARIO = " & Variaveis.Codigo_Usuario)

                Call Procedures.Loading_Fim(False)

                ' The label count field is reset to 1 before Carrega_Grid shows the imported rows.
                txt_NrEtiquetas.Text = 1

                Call Carrega_Grid()

                Limpar_TMP = True

            End If
        Catch ex As Exception
            ' On failure the reader is closed here; on success it was already closed after the
            ' loop.
            If VSinN_Linhas IsNot Nothing Then VSinN_Linhas.Close()
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Info_Layout_Coletor_Click(sender As Object, e As System.EventArgs) Handles btn_Info_Layout_Coletor.Click

        ' The text describes the same limits that Importar_Produtos_Coletor checks: at most 13
        ' barcode characters and 7 quantity characters, separated by a comma.
        MsgBox("Layout Importação Etiquetas [COLETOR DE DADOS]" + vbCrLf + vbCrLf +
            "1º Campo: Código de Barras do Produto (Máximo de Treze [ 13 ] Dígitos)." + vbCrLf +
            "2º Campo: Quantidade (Máximo de Sete [ 7 ] Casas Decimais Separado por Vírgula [ , ] sem Ponto [ . ])." + vbCrLf + vbCrLf +
            "Os Campos Devem Ser Separados por Vírgula [ , ]." _
                , MsgBoxStyle.Information, My.Application.Info.Title)

    End Sub

    Private Sub btn_Localizar_Coletor_Click(sender As Object, e As System.EventArgs) Handles btn_Localizar_Coletor.Click

        Try

            Dim Arquivo As New OpenFileDialog

            Arquivo.Title = "Selecione o Arquivo"
            Arquivo.InitialDirectory = My.Application.Info.DirectoryPath
            ' The pattern *.txt* also matches extensions that start with txt.
            Arquivo.Filter = "Arquivo Coletor (*.txt*) |*.txt*"

            If Arquivo.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' The import runs only when the dialog returns OK; cancelling does nothing.
                Importar_Produtos_Coletor(Arquivo.FileName)
            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "ESTOQUE DISPONIVEL"
    ''' <summary>
    ''' For each grid row, Get_Estoque_Produto is asked for the material's stock at
    ''' Variaveis.Codigo_Filial. That value is written both to the user's temp-table rows for the
    ''' material and to the row's NR_QUANTIDADE cell.
    ''' </summary>
    Private Sub btn_Estoque_Disponivel_Click(sender As Object, e As EventArgs) Handles btn_Estoque_Disponivel.Click
        Try
            Call Loading_Inicia(False)

            Dim ds As New DataSet
            ' VSnEstoque is a String, so the CDbl result is turned back into text using the
            ' current culture, and Replace swaps a comma decimal for a dot in the SQL: 12,5
            ' becomes 12.5 in the UPDATE.
            Dim VSnEstoque As String = 0
            Dim i As Integer
            For i = 0 To dgv_Pesquisa.RowCount - 1

                ' The row is selected while it is processed and deselected afterwards, which shows
                ' progress while DoEvents repaints.
                dgv_Pesquisa.Rows(i).Selected = True
                ds = Get_Estoque_Produto(dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value, Variaveis.Codigo_Filial, "")

                ' When no stock table or row comes back, the quantity falls back to 1 instead of
                ' 0.
                VSnEstoque = 1

                If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    VSnEstoque = CDbl(ds.Tables(0).Rows(0)("NR_ESTOQUE").ToString())
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidades."
                Application.DoEvents()
                CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_ETIQUETAS SET NR_QUANTIDADE = " & Replace(VSnEstoque, ",", ".") & " WHERE CD_MATERIAL = " & dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario)
                dgv_Pesquisa.Rows(i).Cells("NR_QUANTIDADE").Value = VSnEstoque
                dgv_Pesquisa.Rows(i).Selected = False
            Next
            Call Loading_Fim(False)
        Catch ex As Exception
            ' Loading_Fim is also called in the Catch so the loading indicator ends if a row
            ' fails.
            Call Loading_Fim(False)
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "CheckBox de Imprimir"
    Private Sub dgv_Pesquisa_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.CurrentCellDirtyStateChanged
        ' A DataGridView checkbox stays in edit mode until the cell is left. Committing as soon as
        ' the X_IMPRIMIR cell turns dirty makes a click count at once and raises CellValueChanged
        ' immediately.
        If dgv_Pesquisa.CurrentCell IsNot Nothing AndAlso dgv_Pesquisa.CurrentCell.ColumnIndex = dgv_Pesquisa.Columns("X_IMPRIMIR").Index Then
            dgv_Pesquisa.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub
#End Region

End Class
