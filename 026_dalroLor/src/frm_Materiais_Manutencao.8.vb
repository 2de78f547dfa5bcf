' Imports a fixed-width price list into a per-user work table, writes the chosen sale prices back
' to the materials table, and handles lookup and validation for a few code fields on the form.
' Importar_Produtos first deletes the current user's rows from TMP_MATERIAIS_MANUTENCAO. For each
' file line whose first 13 characters are numeric, it copies the matching SEL_MATERIAIS rows into
' that table, using the price from the file. It then enables the update button only when rows
' exist and reloads the grid. btn_AtualizarParaOPreco_Click later reads the rows flagged
' X_ATUALIZAR = 1 and updates TBL_MATERIAIS one material at a time; every step reports progress
' through frm_Principal.st_Status and shares CnBanco and Codigo_Usuario.
Imports System.ComponentModel
Imports Mivorio.Empresarial.IntegracaoDeskManager.Comum
Imports Mivorio.Empresarial.IntegracaoTalroLix

Partial Public Class frm_Materiais_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' frm_Nome gets the "_Fornecedor" suffix before the entity search opens, so the search is
    ''' launched with a name that identifies this form and field.
    ''' </summary>
    Private Sub btn_Fornecedor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Fornecedor.Click
        Try
            frm_Nome = Name & "_Fornecedor"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor")
        Catch ex As Exception
            ' Every handler here sends the exception text plus the running method's name to
            ' Trata_Erros instead of letting the error escape the event.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only shows the expected record layout; of these fields the importer reads just positions
    ''' 1-13 (identification) and 71-82 (sale price).
    ''' </summary>
    Private Sub btn_ExemploLayout_Click(sender As Object, e As EventArgs) Handles btn_ExemploLayout.Click
        MsgBox("Layout Importação Lista de Preços" & vbNewLine &
                vbNewLine &
                "1º Campo: Código de Identificação do Produto(Inicio-Fim [1/13]. Máximo de Nove [ 13 ] Dígitos)." & vbNewLine &
                "2º Campo: Descrição/Nome do Produto (Inicio-Fim [14/38].Máximo de Vinte e Cinco [ 25 ] Caracteres)." & vbNewLine &
                "3º Campo: Descrição Complementar do Produto (Inicio-Fim [39/67].Máximo de Vinte Nove [ 29 ] Caracteres)." & vbNewLine &
                "4º Campo: Quantidade Mínima de Venda (Inicio-Fim [68/70].)." & vbNewLine &
                "5º Campo: Preço de Venda (Inicio-Fim [71/82].Máximo de Doze Dígitos [  12 ] e Duas [ 2 ] Casas Decimais sem Separação)." & vbNewLine &
                "6º Campo: Código da Procedência (Inicio-Fim [83/83].Máximo de Hum [ 1 ] Caracter)." & vbNewLine &
                vbNewLine &
                "7º Campo: Percentual Reduzido ICMS (Inicio-Fim [84/85].Máximo de Dois [ 2 ] Dígitos)." & vbNewLine &
                vbNewLine &
                "8º Campo: Percentual IPI (Inicio-Fim [86/89].Máximo de Quatro Dígitos [  4 ] e Duas [ 2 ] Casas Decimais sem Separação)." & vbNewLine &
                vbNewLine &
                "9º Campo: Classificação Fiscal (Inicio-Fim [90/99].Máximo de Dez [ 10 ] Caracteres)." & vbNewLine &
                vbNewLine &
                "10º Campo: Modelo (Inicio-Fim [100/229].Máximo de Cento e Trinta [ 130 ] Caracteres)." & vbNewLine &
                vbNewLine &
                "11º Campo: Hierarquia de Produtos (Inicio-Fim [230/247].Máximo de Dezoito [ 18 ] Caracteres)." & vbNewLine &
                vbNewLine &
                "12º Campo: Terminador (Inicio-Fim [248/248].Fixo ;)." & vbNewLine &
                vbNewLine &
                "Os Campos Devem Ser Separados por Ponto e Vírgula [ ; ].", vbInformation, My.Application.Info.Title)
    End Sub

    Private Sub btn_LocalizarArquivo_Click(sender As Object, e As EventArgs) Handles btn_LocalizarArquivo.Click
        Try
            Dim xOpen As OpenFileDialog

            xOpen = New OpenFileDialog With {
            .Title = "Selecione o Arquivo",
            .InitialDirectory = My.Application.Info.DirectoryPath,
            .Filter = "Arquivo Lista de Preços (*.*) |*.*"
            }

            ' Cancelling the dialog ends here without importing; any chosen file goes straight to
            ' Importar_Produtos.
            If xOpen.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            Else
                Importar_Produtos(xOpen.FileName)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the user's work table from the file, line by line, then refreshes the grid. An
    ''' empty file reads Nothing at once, so nothing is inserted and the update button ends up
    ''' disabled.
    ''' </summary>
    Private Sub Importar_Produtos(ByVal Ds_Arquivo As String)
        Dim [Reader] As IO.StreamReader = Nothing
        Try
            ' A missing path stops here before the reader is opened or any temporary rows are
            ' removed.
            If Not System.IO.File.Exists(Ds_Arquivo) Then
                MsgBox("Arquivo de Importação dos Materiais não Localizado!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Importar Arquivo de Tabela de Preço?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            Dim Ds_Mensagem_Arquivo As String = ""

            [Reader] = IO.File.OpenText(Ds_Arquivo)
            Dim str As String

            str = [Reader].ReadLine()

            Dim Ds_FIL As String = ""
            Dim VL_VENDA As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Dados."
            Application.DoEvents()

            Loading_Inicia()

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Only this user's rows are cleared, so other users' work rows in the same table stay
            ' in place.
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' ReadLine returns Nothing at end of file, which ends the loop.
            Do While Not str Is Nothing

                Ds_FIL = ""

                Ds_FIL = Mid(str, 1, 13)

                ' Lines whose first 13 characters are not numeric (for example headers or blank
                ' lines) are skipped without an insert.
                If IsNumeric(Ds_FIL) = True Then

                    ' The round trip through Double removes leading zeros: "0000000012345" becomes
                    ' "12345", the form compared with CD_IDENTIFICACAO below.
                    Ds_FIL = CStr(CDbl(Ds_FIL))
                    ' The price is split into 10 integer digits and 2 decimals and joined with a
                    ' period, for example "0000001234" and "56" give "0000001234.56". A value that
                    ' is not numeric becomes 0 rather than stopping the import.
                    VL_VENDA = Mid(str, 71, 10) & "." & Mid(str, 81, 2)
                    If Not IsNumeric(VL_VENDA) Then VL_VENDA = CStr(0)

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Filtros."
                    Application.DoEvents()

                    ' The filter is rebuilt for every line: it starts with real, non-service
                    ' materials and then adds whatever the form's filter fields hold.
                    Ds_Mensagem_Arquivo = "CD_MATERIAL > 0 AND X_SERVICO = 0"

                    If Trim(txt_CodProduto_Final.Text) <> "" Then
                        ' The range applies only when the final code is filled in; a blank initial
                        ' code becomes 0. A non-numeric entry makes CLng throw, which ends the
                        ' import in the Catch block.
                        Ds_Mensagem_Arquivo = Ds_Mensagem_Arquivo & " AND (CD_MATERIAL BETWEEN " & CLng(If(Trim(txt_CodProduto_Inicial.Text) = "", "0", txt_CodProduto_Inicial.Text)) & " AND " & CLng(txt_CodProduto_Final.Text) & ")"
                    End If

                    If IsNumeric(txt_Produto.Text) = True Then
                        Ds_Mensagem_Arquivo = Ds_Mensagem_Arquivo & " AND (CD_MATERIAL = " & txt_Produto.Text & ")"
                    End If

                    If IsNumeric(txt_SubGrupo.Text) = True Then
                        Ds_Mensagem_Arquivo = Ds_Mensagem_Arquivo & " AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ")"
                    End If

                    If IsNumeric(txt_Grupo.Text) = True Then
                        Ds_Mensagem_Arquivo = Ds_Mensagem_Arquivo & " AND (CD_GRUPO = " & txt_Grupo.Text & ")"
                    End If

                    If IsNumeric(txt_SubGrupo.Text) = True Then
                        Ds_Mensagem_Arquivo = Ds_Mensagem_Arquivo & " AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ")"
                    End If

                    If IsNumeric(txt_Marca.Text) = True Then
                        Ds_Mensagem_Arquivo = Ds_Mensagem_Arquivo & " AND (CD_MARCA = " & txt_Marca.Text & ")"
                    End If

                    If IsNumeric(txt_Classificacao.Text) = True Then
                        Ds_Mensagem_Arquivo = Ds_Mensagem_Arquivo & " AND (CD_CLASSIFICACAO = " & txt_Classificacao.Text & ")"
                    End If

                    If Trim(txt_NCM.Text) <> "" Then
                        ' Text filters match anywhere in the column with LIKE, and single quotes
                        ' are doubled so the typed text stays inside the SQL literal.
                        Ds_Mensagem_Arquivo = Ds_Mensagem_Arquivo & " AND (CD_NCM Like '%" & Replace(txt_NCM.Text, "'", "''") & "%')"
                    End If

                    If Trim(txt_Nome_Produto.Text) <> "" Then
                        Ds_Mensagem_Arquivo = Ds_Mensagem_Arquivo & " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"
                    End If

                    If Trim(txt_Fornecedor.Text) <> "" Then
                        Ds_Mensagem_Arquivo = Ds_Mensagem_Arquivo & " AND (CD_FORNECEDOR Like '%" & Replace(txt_Fornecedor.Text, "'", "''") & "%')"
                    End If

                    If Trim(Ds_FIL) <> "" Then
                        ' This ties the inserted rows to the current file line through its
                        ' identification code.
                        Ds_Mensagem_Arquivo = Ds_Mensagem_Arquivo & " AND (CD_IDENTIFICACAO = '" & CStr(CDbl(Ds_FIL)) & "')"
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Gravando Produtos."
                    Application.DoEvents()

                    ' Copies the matching materials with the file price in place of VL_VENDA,
                    ' while every other column comes from SEL_MATERIAIS, DS_ABREVIATURA filling
                    ' DS_UNIDADE. One line can insert several rows when several materials share
                    ' the identification, or none when nothing matches. A code that appears twice
                    ' in the file is inserted twice.
                    Dim consulta As String = "INSERT INTO DBO.TMP_MATERIAIS_MANUTENCAO " &
                        "(CD_MATERIAL, " &
                        "   CD_USUARIO, " &
                        "   CD_NCM, " &
                        "   CD_CODBARRA, " &
                        "   CD_IDENTIFICACAO, " &
                        "   DS_MATERIAL, " &
                        "   DS_UNIDADE, " &
                        "   VL_VENDA, " &
                        "   VL_VENDA_DOIS, " &
                        "   VL_CUSTO_GERENCIAL, " &
                        "   CD_GRADE_TRIBUTARIA, " &
                        "   CD_ORIGEM" &
                        ")" &
                        "SELECT " &
                        "   CD_MATERIAL, " &
                        "   " & Codigo_Usuario & ", " &
                        "   CD_NCM, " &
                        "   CD_CODBARRA, " &
                        "   CD_IDENTIFICACAO, " &
                        "   DS_MATERIAL, " &
                        "   DS_ABREVIATURA, " &
                        "   " & VL_VENDA & ", " &
                        "   VL_VENDA_DOIS, " &
                        "   VL_CUSTO_GERENCIAL, " &
                        "   CD_GRADE_TRIBUTARIA, " &
                        "   CD_ORIGEM" &
                        " FROM DBO.SEL_MATERIAIS" &
                        " WHERE (" & Ds_Mensagem_Arquivo & ")"
                    CnBanco.Execute(consulta)

                End If
                ' Both per-line values are cleared so nothing from this line carries into the next
                ' one.
                VL_VENDA = ""
                Ds_FIL = ""
                str = [Reader].ReadLine
            Loop

            frm_Principal.st_Status.Text = "Aguarde... Buscando Dados dos Materiais."
            Application.DoEvents()

            ' The update button is usable only when at least one row was gathered for this user.
            If Busca_Count("TMP_MATERIAIS_MANUTENCAO", "CD_USUARIO = " & Codigo_Usuario) > 0 Then
                btn_AtualizarParaOPreco.Enabled = True
            Else
                btn_AtualizarParaOPreco.Enabled = False
            End If

            ' This applies to every row in the table, not just this user's, and turns null
            ' barcodes into empty strings before the grid loads.
            CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_MANUTENCAO SET CD_CODBARRA = '' WHERE CD_CODBARRA IS NULL")

            ' The reader is closed before Loading_Fim and the grid reload. The Catch block below
            ' closes it as well when an error occurs mid-file.
            [Reader].Close()
            [Reader] = Nothing

            Loading_Fim()

            Carrega_Grid()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            If [Reader] IsNot Nothing Then [Reader].Close()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the work-table prices of the flagged rows into TBL_MATERIAIS after the user confirms,
    ''' then records GravarMD5 for each updated material.
    ''' </summary>
    Private Sub btn_AtualizarParaOPreco_Click(sender As Object, e As EventArgs) Handles btn_AtualizarParaOPreco.Click
        Dim Tb_Materiais As ADODB.Recordset = Nothing
        Try

            ' The count that follows reads X_ATUALIZAR, so this call runs first.
            Atualiza_Tabela_Temporaria(True)

            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos à Atualizar."
            Application.DoEvents()

            Dim Registros_Encontrados As String = CStr(Busca_Count("TMP_MATERIAIS_MANUTENCAO", "X_ATUALIZAR = 1 AND CD_USUARIO = " & Codigo_Usuario))

            ' A non-numeric count is treated as 0, which leads to the "nothing to update" message
            ' and an early exit.
            If Not IsNumeric(Registros_Encontrados) Then Registros_Encontrados = CStr(0)

            If CDbl(Registros_Encontrados) <= 0 Then
                MsgBox("Nenhum Produto a Atualizar!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Atualizar Valores de Venda do Produtos Selecionados?" & vbNewLine &
                      "Quantidade de Produtos a Atualizar: " & Registros_Encontrados, vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos à Atualizar."
            Application.DoEvents()

            Loading_Inicia()

            Tb_Materiais = New ADODB.Recordset
            Dim RsConsulta As String

            With Tb_Materiais

                .ActiveConnection = CnBanco
                ' Value 3 is the ADO client-side cursor, which gives a usable RecordCount for the
                ' check below.
                .CursorLocation = 3

                RsConsulta = "SELECT * FROM DBO.TMP_MATERIAIS_MANUTENCAO WHERE X_ATUALIZAR = 1 AND CD_USUARIO = " & Codigo_Usuario

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb_Materiais, RsConsulta)

                RsConsulta = String.Empty

                If .RecordCount > 0 Then
                    Do While Not .EOF

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados do Produto " & .Fields("DS_MATERIAL").Value & "."
                        Application.DoEvents()

                        ' CStr of the Double follows the current culture, so a comma decimal is
                        ' swapped for a period before going into SQL, for example "1234,56"
                        ' becomes "1234.56". The user code is stored in CD_USUARIOAT on the same
                        ' update.
                        CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_VENDA = " & Replace(CStr(CDbl(.Fields("VL_VENDA").Value)), ",", ".") & ", CD_USUARIOAT = " & Codigo_Usuario & " WHERE CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)

                        ' Runs once per material, right after its update, with a filter such as
                        ' "CD_MATERIAL = 42".
                        GravarMD5(String.Format("CD_MATERIAL = {0}", Tb_Materiais.Fields("CD_MATERIAL").Value), "TBL_MATERIAIS")

                        .MoveNext()
                    Loop

                    ' The success message and the grid focus appear only when the recordset held
                    ' rows.
                    MsgBox("VALORES DE VENDA ATUALIZADOS COM SUCESSO!", vbInformation + vbOKOnly, My.Application.Info.Title)

                    dgv_Pesquisa.Focus()
                End If

                .Close()

                Tb_Materiais = Nothing

            End With

            frm_Principal.st_Status.Text = "Pronto."

            Loading_Fim()

        Catch ex As Exception
            ' State 0 is the ADO closed state, so only an open recordset is closed here.
            If Tb_Materiais IsNot Nothing AndAlso Tb_Materiais.State <> 0 Then Tb_Materiais.Close()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txt_CME_DUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.GotFocus
        ComFocus(Me, txt_CME_DUF, "Código da Natureza Dentro da UF.")
    End Sub

    Private Sub txt_CME_DUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.LostFocus
        SemFocus(Me, txt_CME_DUF)
    End Sub

    Private Sub txt_CME_DUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_DUF.KeyDown
        Try
            ' Pressing the search key configured in Cd_Campo_Pesq opens the same search as the
            ' button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_CME_DUF_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txt_CME_DUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_DUF.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_CME_DUF_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME_DUF.Validating
        Try
            ' Text equal to txt_DescCampo skips validation entirely.
            If txt_CME_DUF.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME_DUF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Dentro UF."
                Application.DoEvents()

                Dim Tb_Procura As New ADODB.Recordset
                Dim sConsulta As String

                With Tb_Procura

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Only natures with CD_TRANSACAO = 2 and X_FATURAMENTO = 1 count as valid for
                    ' this field.
                    sConsulta = "SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = " & txt_CME_DUF.Text & " AND CD_TRANSACAO = 2 AND X_FATURAMENTO = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb_Procura, sConsulta)

                    sConsulta = String.Empty

                    ' An unknown code shows the error icon and sets e.Cancel, which keeps focus in
                    ' the box until the code is fixed.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "Nenhuma Natureza com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_CME_DUF.Text = .Fields("DS_CME").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "")
                    End If

                    .Close()

                    Tb_Procura = Nothing

                End With
            Else
                ' Blank or non-numeric text clears the description and any earlier error, without
                ' a lookup.
                lbl_CME_DUF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_CME_DUF_Click(sender As Object, e As EventArgs) Handles btn_CME_DUF.Click
        Try
            ' The "_CME_DUF" suffix sets this field apart from the form's other search fields in
            ' frm_Nome.
            frm_Nome = Name & "_CME_DUF"

            Centra_Pesquisa(frm_PesqCME, "frm_CME")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the change reason, asking for it only when the
    ''' X_Informar_Motivo_Alteracao_Preco_Venda setting is on and no "apply to all" answer has been
    ''' given yet. Both arguments are ByRef, so the caller's Ds_Motivo also receives the typed text.
    ''' </summary>
    Function Informar_Motivo(ByRef Ds_Motivo As String, ByRef Qtde As String) As String
        ' The incoming reason is kept so the "apply to all" question is asked only when the caller
        ' had none yet.
        Dim Motivo_Aux As String = Ds_Motivo

        Try

            If X_Informar_Motivo_Alteracao_Preco_Venda = True AndAlso X_Motivo_Todos = False Then
                ' InputBox returns an empty string on Cancel too, so the prompt repeats until some
                ' non-blank text is typed.
                Do
                    Ds_Motivo = InputBox("Informe o Motivo da Alteração de Valor: ", "Motivo Alteração Valor")
                    If Trim(Ds_Motivo) = "" Then
                        MsgBox("Motivo Deve Ser Informado!", vbExclamation, My.Application.Info.Title)
                    End If
                Loop While Trim(Ds_Motivo) = ""

                ' Example: Qtde "5" with an empty incoming reason asks once. Answering Yes sets
                ' X_Motivo_Todos, so later calls skip the prompt and return the reason they are
                ' passed unchanged. A non-numeric Qtde throws, and the Catch still returns the
                ' reason typed so far.
                If CDbl(Qtde) > 1 And Trim(Motivo_Aux) = "" Then

                    If MsgBox("CONFIRMA ATUALIZAR MOTIVO PARA TODOS OS PRODUTOS SELECIONADOS?" & vbNewLine, vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        X_Motivo_Todos = True
                    End If

                End If

            End If

            Informar_Motivo = Ds_Motivo
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
            Informar_Motivo = Ds_Motivo
        End Try

    End Function

    Private Sub cmb_Origem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Origem.SelectionChangeCommitted
        ' Runs only when the user commits a choice, not when code changes the selection, and moves
        ' focus to the next control.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_Origem_GotFocus(sender As Object, e As EventArgs) Handles cmb_Origem.GotFocus
        ComFocus(Me, cmb_Origem, "Origem da Mercadoria.", False)
    End Sub

    Private Sub cmb_Origem_LostFocus(sender As Object, e As EventArgs) Handles cmb_Origem.LostFocus
        SemFocus(Me, cmb_Origem)
    End Sub

    Private Sub txt_Tipoitem_GotFocus(sender As Object, e As EventArgs) Handles txt_TipoItem.GotFocus
        ComFocus(Me, txt_TipoItem, "Tipo do Item.")
    End Sub

    Private Sub txt_TipoItem_LostFocus(sender As Object, e As EventArgs) Handles txt_TipoItem.LostFocus
        SemFocus(Me, txt_TipoItem)
    End Sub

    Private Sub txt_TipoItem_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TipoItem.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_TipoItem_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txt_TipoItem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TipoItem.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btn_TipoItem_Click(sender As Object, e As EventArgs) Handles btn_TipoItem.Click
        Try
            ' Unlike the other search buttons, frm_Nome gets the bare form name with no field
            ' suffix.
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txt_Tipo_Item_Validating(sender As Object, e As CancelEventArgs) Handles txt_TipoItem.Validating
        Try
            ' An empty box clears both the error and the description and counts as valid.
            If txt_TipoItem.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoItem, "")
                lbl_Tipo_Item.Text = ""
                Exit Sub
            End If

            ' Non-empty text that is not numeric falls through with no lookup, leaving the label
            ' and error state as they were.
            If IsNumeric(txt_TipoItem.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Item."
                Application.DoEvents()

                Dim Tb_Procura As New ADODB.Recordset
                Dim RsConsulta As String

                With Tb_Procura

                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' The code is compared as a quoted string, unlike the numeric CME lookup
                    ' above.
                    RsConsulta = "SELECT DS_TIPOITEM FROM DBO.TBL_MATERIAIS_TIPO_ITEM WHERE CD_TIPOITEM = '" & txt_TipoItem.Text & "'"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb_Procura, RsConsulta)

                    RsConsulta = String.Empty

                    ' Not found shows the error icon and cancels validation; found fills the
                    ' description and clears any earlier error.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoItem, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tipo_Item.Text = .Fields("DS_TIPOITEM").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_TipoItem, "")
                    End If

                    .Close()

                    Tb_Procura = Nothing

                End With

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

End Class
