' Part of a form class that reads the user's permissions for the form, assigns toolbar icons, and
' builds the filter text for a receivables search. Get_Permissao_User_OLD binds the TbPermissoes
' recordset to ConexaoBd.CnBanco, queries a permissions view by form name and Codigo_Usuario, and
' marks the caption read-only when no write right is granted. MontaFiltroCR turns the form's
' checkboxes, combo indices, date and value ranges, and semicolon-separated code boxes into one
' AND-joined condition. Filtra_Codigos cleans every code list before it is placed in that SQL.
' Exceptions in the permission and image routines go to Trata_Erros.
Option Explicit On

Imports ADODB

Partial Public Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' No value is ever assigned to the function's result, so a caller always receives the Byte
    ''' default of 0. The only visible effect is the caption change.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint before the database round trip blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes

                ' The connection and a client-side cursor are set before Abrir_RecordSet opens the
                ' recordset.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            Dim strSql_Aux As String
            ' The form name is quoted as text, and the user code is inserted unquoted as a number.
            strSql_Aux = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (" _
                      + "DS_NOMEFORM = '" & Me.Name & "') AND (" _
                      + "CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                            Me.Name,
                            0,
                            TbPermissoes,
                            strSql_Aux)
            strSql_Aux = String.Empty

            ' Reads the current row's flags. The caption is changed only when include, delete and
            ' alter are all False.
            If (TbPermissoes.Fields.Item("X_INCLUIR").Value = False And
                TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And
                TbPermissoes.Fields.Item("X_ALTERAR").Value = False) Then

                Me.Text = Me.Text + " - SOMENTE LEITURA"

            End If

        Catch ex As Exception

            ' Errors are reported with the method name appended and are not rethrown, so the
            ' caption stays as it was.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Uses the main form's shared image list. An index outside that list throws, and the buttons
    ''' after it keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Abrir.Image = frm_Principal.img_Menus.Images(78)
            btnConfigurarColunasGrid.Image = frm_Principal.img_Menus.Images(113)

        Catch ex As Exception

            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Splits on semicolons, trims each piece, keeps only pieces made entirely of digits, and
    ''' rejoins them with semicolons. For example, "12; 3a;;45 " becomes "12;45", and empty or
    ''' wholly invalid input becomes "".
    ''' </summary>
    Private Function Filtra_Codigos(ByVal strValor As String) As String
        Dim lstCodigos As New List(Of String)

        For Each strItem As String In Split(strValor, ";")
            Dim strCodigo As String = Trim(strItem)
            ' The pattern matches any text containing a non-digit, so Not keeps digit-only pieces.
            ' The empty test is separate because "" contains no non-digit and would otherwise
            ' pass.
            If strCodigo <> "" AndAlso Not strCodigo Like "*[!0-9]*" Then
                lstCodigos.Add(strCodigo)
            End If
        Next

        Return String.Join(";", lstCodigos)
    End Function

    ''' <summary>
    ''' Returns condition text without the WHERE keyword. It always starts with the base condition,
    ''' and each active filter appends " AND ...".
    ''' </summary>
    Public Function MontaFiltroCR()
        Dim strSQL = "(CD_LANCAMENTO > 0) AND (X_BOLETO_AGRUPADO = 0)"


        ' The nested Else makes the status options exclusive, with the first checked one winning
        ' in this order. If none is checked, no status condition is added. The server date is
        ' formatted yyyy-MM-dd, and CONVERT uses style 102.
        If X_AVencer.Checked = True Then
            strSQL = strSQL + " AND (DT_VENCIMENTO >= CONVERT(DATETIME, '" + Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") + "', 102)) AND VL_SALDO > 0"
        Else
            If X_Vencidos.Checked = True Then
                strSQL = strSQL + " AND (DT_VENCIMENTO < CONVERT(DATETIME, '" + Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") + "', 102)) AND (VL_SALDO > 0)"
            Else
                ' Compares before, and on or after, the date from Busca_DataHora_Servidor(1), so
                ' installments due on exactly that date are included.
                If X_EmAberto.Checked = True Then
                    strSQL = strSQL + " AND (DT_VENCIMENTO < CONVERT(DATETIME, '" + Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") + "', 102)" _
                                    + " OR DT_VENCIMENTO >= CONVERT(DATETIME, '" + Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") + "', 102))" _
                                    + " AND VL_SALDO > 0"
                Else
                    If X_Baixados.Checked = True Then
                        strSQL = strSQL + " AND (VL_SALDO = 0)"
                    End If
                End If
            End If
        End If


        ' Index 0 adds nothing, and indexes 1 to 13 require one flag set. Index 14 requires all
        ' twelve listed flags at 0, and X_BAIXADO is not among them.
        Select Case cmb_Situacao_Filtro.SelectedIndex
            Case 1 : strSQL = strSQL + " AND X_DESCONTADO = 1"
            Case 2 : strSQL = strSQL + " AND X_ENDOSSO    = 1"
            Case 3 : strSQL = strSQL + " AND X_SEM_LUCRO  = 1"
            Case 4 : strSQL = strSQL + " AND X_CARTORIO   = 1"
            Case 5 : strSQL = strSQL + " AND X_PROTESTADO = 1"
            Case 6 : strSQL = strSQL + " AND X_SPC = 1"
            Case 7 : strSQL = strSQL + " AND X_SERASA = 1"
            Case 8 : strSQL = strSQL + " AND X_SUSTADO = 1"
            Case 9 : strSQL = strSQL + " AND X_CANCELADO = 1"
            Case 10 : strSQL = strSQL + " AND X_CHEQUE_DEVOLVIDO = 1"
            Case 11 : strSQL = strSQL + " AND X_BAIXADO = 1"
            Case 12 : strSQL = strSQL + " AND X_PROCEDIMENTO_COBRANCA = 1"
            Case 13 : strSQL = strSQL + " AND X_LIQUIDACAO_DESCONTO = 1"
            Case 14 : strSQL = strSQL + " AND X_LIQUIDACAO_DESCONTO = 0 AND X_PROCEDIMENTO_COBRANCA = 0 AND X_CANCELADO = 0" + _
                              " AND X_CHEQUE_DEVOLVIDO = 0 AND X_SPC = 0 AND X_SERASA = 0 AND X_DESCONTADO = 0 AND X_ENDOSSO = 0 " + _
                              "AND X_SEM_LUCRO = 0 AND X_CARTORIO = 0 AND X_SUSTADO = 0 AND X_PROTESTADO = 0"
        End Select

        ' The range is applied only when both dates parse.
        If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
            strSQL = strSQL + " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") + "', 102))"
        End If

        ' Works like the due-date range. BETWEEN includes both ends, and only the date part is
        ' sent.
        If IsDate(txt_DtEmissao_Inicial.Text) And IsDate(txt_DtEmissao_Final.Text) Then
            strSQL = strSQL + " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" + Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") + "', 102))"
        End If

        If IsDate(txtDtBaixaInicial.Text) And IsDate(txtDtBaixaFinal.Text) Then
            strSQL = strSQL + " AND (DT_PAGAMENTO BETWEEN CONVERT(DATETIME, '" + Format(CDate(txtDtBaixaInicial.Text), "yyyy-MM-dd") + "', 102) AND CONVERT(DATETIME, '" + Format(CDate(txtDtBaixaFinal.Text), "yyyy-MM-dd") + "', 102))"
        End If

        ' Paid items are filtered on VL_PARCELA, and all others on VL_SALDO. The range applies
        ' only when the final value is numeric and above zero. Converting the Double back to text
        ' uses the current culture, so "10,50" becomes 10.5, then "10,5", and Replace gives "10.5"
        ' for SQL.
        If X_Baixados.Checked Then
            If IsNumeric(txt_VlFinal.Text) Then
                If CDbl(txt_VlFinal.Text) > 0 Then
                    strSQL = strSQL + " AND (VL_PARCELA BETWEEN " + Replace(CDbl(txt_VlInicial.Text), ",", ".") + " AND " + Replace(CDbl(txt_VlFinal.Text), ",", ".") + ")"
                End If
            End If
        Else
            If IsNumeric(txt_VlFinal.Text) Then
                If CDbl(txt_VlFinal.Text) > 0 Then
                    strSQL = strSQL + " AND (VL_SALDO BETWEEN " + Replace(CDbl(txt_VlInicial.Text), ",", ".") + " AND " + Replace(CDbl(txt_VlFinal.Text), ",", ".") + ")"
                End If
            End If
        End If

        ' Both document-number ends must keep at least one valid code after filtering.
        If Filtra_Codigos(txt_NrDocumento_Final.Text) <> "" AndAlso Filtra_Codigos(txt_NrDocumento_Inicial.Text) <> "" Then
            strSQL = strSQL + " AND (NR_DOCUMENTO BETWEEN " + Filtra_Codigos(txt_NrDocumento_Inicial.Text) + " AND " + Filtra_Codigos(txt_NrDocumento_Final.Text) + ")"
        End If

        If Trim(ed_Empresa.Text) <> "" Then
            ' Company codes become an OR chain inside parentheses, so "1;2" gives "(CD_EMPRESA = 1
            ' OR CD_EMPRESA = 2)". The following filters use IN lists instead, so "3; 7" gives
            ' "CD_FILIAL IN (3,7)".
            strSQL = strSQL + " AND (CD_EMPRESA = " + Replace(Filtra_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") + ")"
        End If

        If Trim(ed_Filial.Text) <> "" Then
            strSQL = strSQL + " AND CD_FILIAL IN (" + Replace(Filtra_Codigos(ed_Filial.Text), ";", ",") + ")"
        End If

        If Trim(txt_Entidade.Text) <> "" Then
            strSQL = strSQL + " AND CD_CLIENTE IN (" + Replace(Filtra_Codigos(txt_Entidade.Text), ";", ",") + ")"
        End If

        If Trim(txt_Portador.Text) <> "" Then
            strSQL = strSQL + " AND CD_PORTADOR IN (" + Replace(Filtra_Codigos(txt_Portador.Text), ";", ",") + ")"
        End If

        If Trim(txt_Conta_Corrente.Text) <> "" Then
            strSQL = strSQL + " AND CD_CONTA_CORRENTE IN (" + Replace(Filtra_Codigos(txt_Conta_Corrente.Text), ";", ",") + ")"
        End If

        If Trim(txt_Grupo.Text) <> "" Then
            strSQL = strSQL + " AND CD_GRUPO IN (" + Replace(Filtra_Codigos(txt_Grupo.Text), ";", ",") + ")"
        End If

        If Trim(txt_FrPagto.Text) <> "" Then
            strSQL = strSQL + " AND CD_FORMA_PAGAMENTO IN (" + Replace(Filtra_Codigos(txt_FrPagto.Text), ";", ",") + ")"
        End If

        If Trim(txt_Carteira.Text) <> "" Then
            ' The portfolio column depends on the parcel display mode: index 0 uses
            ' CD_CARTEIRA_PARCELA, and any other index uses CD_CARTEIRA.
            If cmb_Mostrar_Parcelas.SelectedIndex = 0 Then
                strSQL = strSQL + " AND CD_CARTEIRA_PARCELA IN (" + Replace(Filtra_Codigos(txt_Carteira.Text), ";", ",") + ")"
            Else
                strSQL = strSQL + " AND CD_CARTEIRA IN (" + Replace(Filtra_Codigos(txt_Carteira.Text), ";", ",") + ")"
            End If
        End If

        If Trim(txt_Moeda.Text) <> "" Then
            strSQL = strSQL + " AND CD_MOEDA IN (" + Replace(Filtra_Codigos(txt_Moeda.Text), ";", ",") + ")"
        End If

        Return strSQL
    End Function

End Class
