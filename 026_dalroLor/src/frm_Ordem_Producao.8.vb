' Handles the Obra and order-code lookups typed into this production-order form, recalculates a
' produced item's markup sale prices, starts printing and checks consumed stock. Lookups run
' client-side ADODB queries on the shared CnBanco connection, post progress to the main form's
' status bar and pass every caught exception to Trata_Erros. Gera_Markup gathers cost, profit
' rates and rule results, packs them into the shared Variaveis.txt_DescCampo string and shows
' frm_Reprocessar_Markup. It then reads the edited values back from that same string and writes
' them to TBL_MATERIAIS and its markup history. Because that string carries data between forms,
' both validation handlers skip their lookup when a field's text equals it.
Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

#Region "Eventos / Ações"

    Private Sub txt_Obra_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            ' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the same search as the Obra
            ' button; every other key passes through untouched.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Obra_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Obra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
        Try
            ' When the box holds exactly the shared Variaveis.txt_DescCampo text, nothing is
            ' looked up, so the label and error icon keep their current state.
            If txt_Obra.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Only numeric text is queried; anything else, empty text included, clears the
            ' description and the error icon and lets focus leave.
            If IsNumeric(txt_Obra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Dim _Rst As New ADODB.Recordset
                Dim _Sql As String

                _Rst.ActiveConnection = CnBanco : _Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The code is concatenated into the SQL unquoted, which is why the IsNumeric check
                ' above must come first.
                _Sql = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text
                ' The open is retried for as long as Get_DeadLock returns True for the failure; a
                ' False return ends the loop with the recordset left unopened.
                Do While True
                    Try
                        _Rst.Open(_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Exit Do
                    Catch ex As Exception
                        If Not Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex.Message & vbNewLine & _
                                                                                                            "Comando: " & _Sql) Then Exit Do
                    End Try
                Loop
                _Sql = String.Empty
                If _Rst.RecordCount = 0 Then
                    ' Setting e.Cancel keeps focus in txt_Obra until a code that exists in
                    ' TBL_OBRAS is entered or the text is made non-numeric.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                Else
                    lbl_Obra.Text = _Rst.Fields("DS_OBRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                End If

                _Rst.Close()
                _Rst = Nothing
            Else
                lbl_Obra.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Obra_Click(sender As Object, e As System.EventArgs) Handles btn_Obra.Click
        Try
            ' The shared Variaveis.frm_Nome is set before Centra_Pesquisa, so it already holds
            ' this form's name plus "_Obras" while the search form is shown.
            Variaveis.frm_Nome = Me.Name & "_Obras"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Obras")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The typed character's code is passed through Numeros, and the key is replaced by the
        ' character whose code Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' The lookup also stops when Verifica_Formulario_Ativo returns False for this form.
            If Not Verifica_Formulario_Ativo(Me) Then Exit Sub
            If IsNumeric(txt_Codigo.Text) Then
                Dim _Rst As New ADODB.Recordset, _Sql As String
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                With _Rst
                    .ActiveConnection = CnBanco : .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    _Sql = "SELECT CD_ENTRADA FROM DBO.TBL_ORDEM_PRODUCAO WHERE (CD_ENTRADA = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst, _Sql)
                    _Sql = String.Empty
                    ' A match stores the code in Codigo_Pesquisado before Localizar runs. With no
                    ' match, focus moves to txt_Cliente if it is enabled, the code is cleared and
                    ' Novo resets the form; validation is never cancelled here.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_ENTRADA").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & _
                               "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Cliente.Enabled Then txt_Cliente.Focus()
                        txt_Codigo.Text = ""
                        Call Novo()
                    End If

                    .Close()
                End With

                _Rst = Nothing
            End If
            ' Reached for numeric and non-numeric input alike, but not after either early exit
            ' above.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Chains these steps: read the item's unit consumption cost, read the material's profit rates,
    ''' evaluate the Ds_Regra and regraMarkupMinimo SQL expressions against the produced-item row,
    ''' and let the user confirm in frm_Reprocessar_Markup. It then writes the confirmed prices and
    ''' a history row. Entidade is cut to 100 characters wherever it is stored.
    ''' </summary>
    Private Sub Gera_Markup(ByVal Codigo_Entrada As Long, ByVal Codigo_Item As Long, ByVal Codigo_Produto As Long, ByVal Entidade As String, regraMarkupMinimo As String)
        Dim _Rst2 As ADODB.Recordset = Nothing
        Try
            Dim vl_Despesas_Custo As Double = 0
            Dim vl_Lucro_Estimado As Double = 0
            Dim vl_Lucro_Minino As Double = 0
            Dim vl_Custo_Markup As Double = 0
            Dim vl_Custo_Minino As Double = 0
            Dim vl_Venda_Atual As Double = 0

            Dim Ds_Material As String = ""
            Dim Ds_Abreviatura As String = ""
            Dim _txt_Custo_Formatado As String = ""
            Dim _Campo_Indice As String = "0"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Unitário do Produto."
            Application.DoEvents()
            ' Unit consumption cost of this entry and item; it travels only as field 6 of the
            ' packed string.
            vl_Despesas_Custo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "VL_UNITARIO_CUSTO_CONSUMO", "TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "(CD_ENTRADA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")", , "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Lucro Estimado Material."
            Application.DoEvents()

            Dim _Rst As New ADODB.Recordset, _Sql As String
            With _Rst
                .ActiveConnection = CnBanco : .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                _Sql = "SELECT DS_MATERIAL, DS_ABREVIATURA, NR_LUCRO_ESTIMADO, NR_LUCRO_MINIMO_ESTIMADO, NR_LUCRO_ESTIMADO_SUBGRUPO, NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO, NR_INDICE FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Codigo_Produto & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst, _Sql)
                _Sql = String.Empty
                If .RecordCount > 0 Then
                    Ds_Material = .Fields("DS_MATERIAL").Value : Ds_Abreviatura = .Fields("DS_ABREVIATURA").Value : _Campo_Indice = .Fields("NR_INDICE").Value
                    ' The material's own rates win when its estimated profit is positive;
                    ' otherwise the subgroup rates are used if positive; otherwise both stay 0,
                    ' which later leaves the minimum at 0.
                    If .Fields("NR_LUCRO_ESTIMADO").Value > 0 Then
                        vl_Lucro_Estimado = .Fields("NR_LUCRO_ESTIMADO").Value : vl_Lucro_Minino = .Fields("NR_LUCRO_MINIMO_ESTIMADO").Value
                    Else
                        If .Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value > 0 Then
                            vl_Lucro_Estimado = .Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value : vl_Lucro_Minino = .Fields("NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO").Value
                        End If
                    End If
                End If
                .Close()
            End With
            _Rst = Nothing

            _Rst2 = New ADODB.Recordset

            _Rst2.ActiveConnection = CnBanco : _Rst2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Dim Rst_Tmp_MarKup As ADODB.Recordset

            ' Ds_Regra is a SQL expression; when it is blank, the markup is never computed and
            ' stays 0.
            If Not Trim(Ds_Regra) = "" Then
                frm_Principal.st_Status.Text = "Aguarde... Calculando Regra Markup."
                Application.DoEvents()

                Rst_Tmp_MarKup = _Rst2
                ' Rst_Tmp_MarKup is the same object as _Rst2, so it is closed first when its State
                ' is non-zero.
                If Rst_Tmp_MarKup.State Then Rst_Tmp_MarKup.Close()

                ' Removing "@" turns the rule into a column expression evaluated on this entry's
                ' produced-item row, aliased VL_REGRA.
                _Sql = "SELECT " & Replace(Ds_Regra, "@", "") & " AS VL_REGRA, VL_MINIMO_VENDA, VL_VENDA FROM DBO.SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO " &
                                   "WHERE (CD_ENTRADA = " & Codigo_Entrada & ") AND (CD_ITEM = " & Codigo_Item & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst2, _Sql) : _Sql = String.Empty

                If Rst_Tmp_MarKup.RecordCount > 0 Then

                    vl_Custo_Markup = Rst_Tmp_MarKup.Fields("VL_REGRA").Value

                    If Not IsNumeric(vl_Lucro_Minino) Then vl_Lucro_Minino = "0"

                    If vl_Lucro_Minino > 0 Then
                        ' The minimum is a percentage of the markup value, e.g. markup 250 with a
                        ' 80 minimum profit gives 250 * (80 / 100) = 200.
                        vl_Custo_Minino = vl_Custo_Markup * (vl_Lucro_Minino / 100)
                    End If


                Else
                    vl_Venda_Atual = "0"
                    vl_Custo_Markup = "0"
                    vl_Custo_Minino = "0"
                End If

                'retorna valor se tiver regra
                If (regraMarkupMinimo <> "") Then
                    ' A positive result from regraMarkupMinimo replaces the percentage-based
                    ' minimum; zero or negative leaves it unchanged.
                    Dim valorRegra As Decimal = retornarValorConsulta(Of Decimal)($"SELECT {regraMarkupMinimo.Replace("@", "")} FROM DBO.SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = {Codigo_Entrada}) AND (CD_ITEM = {Codigo_Item}) ")
                    If (valorRegra > 0) Then vl_Custo_Minino = valorRegra
                End If

                _txt_Custo_Formatado = ""
                _txt_Custo_Formatado = _txt_Custo_Formatado & "Produto:                      " & vbTab & vbTab & vbTab & Codigo_Produto & "-" & Ds_Material & vbCr
                _txt_Custo_Formatado = _txt_Custo_Formatado & "Valor de Venda Produto       " & vbTab & vbTab & vbTab & Format(vl_Venda_Atual, "STANDARD") & vbCr
                _txt_Custo_Formatado = _txt_Custo_Formatado & "Valor de Cálculo Markup      " & vbTab & vbTab & vbTab & Format(vl_Custo_Markup, "STANDARD") & vbCr
                _txt_Custo_Formatado = _txt_Custo_Formatado & "Valor de Cálculo Markup Mínimo     " & vbTab & vbTab & vbTab & Format(vl_Custo_Minino, "STANDARD") & vbCr

                Rst_Tmp_MarKup = Nothing
            Else
                ' Without Ds_Regra, only regraMarkupMinimo can set a minimum, and only when its
                ' result is positive.
                If (regraMarkupMinimo <> "") Then
                    Dim valorRegra As Decimal = retornarValorConsulta(Of Decimal)($"SELECT {regraMarkupMinimo.Replace("@", "")} FROM DBO.SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = {Codigo_Entrada}) AND (CD_ITEM = {Codigo_Item}) ")

                    If (valorRegra > 0) Then
                        vl_Custo_Minino = valorRegra

                        _txt_Custo_Formatado = ""
                        _txt_Custo_Formatado = _txt_Custo_Formatado & "Produto:                      " & vbTab & vbTab & vbTab & Codigo_Produto & "-" & Ds_Material & vbCr
                        _txt_Custo_Formatado = _txt_Custo_Formatado & "Valor de Venda Produto       " & vbTab & vbTab & vbTab & Format(vl_Venda_Atual, "STANDARD") & vbCr
                        _txt_Custo_Formatado = _txt_Custo_Formatado & "Valor de Cálculo Markup Mínimo     " & vbTab & vbTab & vbTab & Format(vl_Custo_Minino, "STANDARD") & vbCr
                    End If
                End If
            End If

            ' The product's current VL_VENDA becomes field 0 of the packed string, the value
            ' compared below and the VL_ANTERIOR written to history.
            vl_Venda_Atual = retornarValorConsulta(Of Decimal)($"SELECT VL_VENDA FROM DBO.SEL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE (CD_ENTRADA = {Codigo_Entrada}) AND (CD_ITEM = {Codigo_Item}) ")
            ' Semicolon-separated record for frm_Reprocessar_Markup with fields indexed from 0.
            ' Field 0 is the current sale price, 1 the markup, 2 the minimum, 4 the estimated
            ' profit and 6 the cost. Fields 9 to 14 hold lbl_Cod, Entidade, "code - material",
            ' abbreviation, Ds_Regra and NR_INDICE, and the literal "0,00" entries fill positions
            ' 3, 5, 7 and 8.
            Variaveis.txt_DescCampo = vl_Venda_Atual & ";" & vl_Custo_Markup & ";" & vl_Custo_Minino & ";0,00;" & vl_Lucro_Estimado & ";0,00;" & vl_Despesas_Custo & ";0,00;0,00;" &
                                      lbl_Cod.Text & ";" & Mid(Entidade, 1, 100) & ";" & Codigo_Produto & " - " & Ds_Material & ";" & Ds_Abreviatura & ";" & Ds_Regra & ";" & _Campo_Indice

            Call Loading_Fim()

            Variaveis.frm_Nome = Me.Name
            ' The code reads Variaveis.txt_DescCampo right after this call, so the dialog's result
            ' is expected to be back in that string by then.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Reprocessar_Markup)

            ' A blank string ends the method without any database write; the Finally block still
            ' closes _Rst2.
            If Trim(Variaveis.txt_DescCampo) = "" Then Exit Sub

            Dim Vl_Marckup As String = Variaveis.txt_DescCampo

            Dim Campos_Ret() As String

            Campos_Ret = Split(Vl_Marckup, ";")

            ' Only fields 1 and 2 are read back. The string-to-Double conversion follows the
            ' current culture, so "1234,56" becomes 1234.56 on a comma-decimal system.
            vl_Custo_Markup = Campos_Ret(1)
            vl_Custo_Minino = Campos_Ret(2)

            ' Only a markup above the current sale price also stamps DT_ATUALIZACAO; otherwise
            ' just the two prices change.
            If vl_Custo_Markup > vl_Venda_Atual Then
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Markup."
                Application.DoEvents()
                ' Concatenating a Double writes a culture-formatted number, so commas become dots
                ' for the SQL, e.g. 1234,56 becomes 1234.56.
                CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_MINIMO_VENDA = " & Replace(vl_Custo_Minino, ",", ".") & ", VL_VENDA = " & Replace(vl_Custo_Markup, ",", ".") & ", DT_ATUALIZACAO = GETDATE() " &
                                "WHERE CD_MATERIAL = " & Codigo_Produto)

                frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico Markup."
                Application.DoEvents()
                ' History keeps the old sale price as VL_ANTERIOR and the new markup as
                ' VL_ATUALIZADO with origin 2. Single quotes in the document and entity text are
                ' doubled so the literals stay intact.
                CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_MARKUP(    CD_MATERIAL,            CD_USUARIO,	        DT_ATUALIZACAO,     NR_DOCUMENTO,               DS_ENTIDADE,                    VL_ANTERIOR,                                     VL_ATUALIZADO,		                           CD_ORIGEM, VL_ULTIMA_COMPRA, VL_ICMS,  VL_PIS, VL_COFINS, VL_FRETE, VL_OUTRAS, NR_PR_LUCRO,                                         NR_PR_DESPESAS_FIXAS, DS_MOTIVO)VALUES								           (" & Codigo_Produto & ", " & Codigo_Usuario & ", GETDATE(),      '" & Replace(lbl_Cod.Text, "'", "''") & "', '" & Replace(Mid(Entidade, 1, 100), "'", "''") & "', " & Replace(vl_Venda_Atual, ",", ".") & ", " & Replace(vl_Custo_Markup, ",", ".") & ", 2,         0,	             0,                0,         0,        0,         0,     " & Replace(vl_Lucro_Estimado, ",", ".") & ", 0, 'GERADO VIA MARKUP ORDEM DE PRODUÇÃO')")
            Else
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Markup."
                Application.DoEvents()
                CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_MINIMO_VENDA = " & Replace(vl_Custo_Minino, ",", ".") & ", VL_VENDA = " & Replace(vl_Custo_Markup, ",", ".") & " WHERE CD_MATERIAL = " & Codigo_Produto)

                frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico Markup."
                Application.DoEvents()
                CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_MARKUP(    CD_MATERIAL,            CD_USUARIO,	        DT_ATUALIZACAO,      NR_DOCUMENTO,              DS_ENTIDADE,                    VL_ANTERIOR,                                     VL_ATUALIZADO,		                           CD_ORIGEM, VL_ULTIMA_COMPRA, VL_ICMS, VL_PIS, VL_COFINS, VL_FRETE, VL_OUTRAS, NR_PR_LUCRO,                              NR_PR_DESPESAS_FIXAS, DS_MOTIVO)VALUES								           (" & Codigo_Produto & ", " & Codigo_Usuario & ", GETDATE(),      '" & Replace(lbl_Cod.Text, "'", "''") & "', '" & Replace(Mid(Entidade, 1, 100), "'", "''") & "', " & Replace(vl_Venda_Atual, ",", ".") & ", " & Replace(vl_Custo_Markup, ",", ".") & ", 2,         0,	            0,       0,      0 ,        0,        0,     " & Replace(vl_Lucro_Estimado, ",", ".") & ", 0, 'GERADO VIA MARKUP ORDEM DE PRODUÇÃO')")
            End If

            ' Runs after both writes, whichever branch was taken, for the same material row just
            ' updated.
            Call GravarMD5($"CD_MATERIAL = {Codigo_Produto}", "TBL_MATERIAIS")

            If _Rst2.State = 1 Then _Rst2.Close()
            _Rst2 = Nothing
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The cancel has its own empty handler, so a failure there cannot stop the original
            ' error from reaching Trata_Erros.
            Try : Call Transacao_Cancelar(Me) : Catch : End Try
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        Finally
            ' Also covers the early Exit Sub and any exception, closing _Rst2 only while it is
            ' still open.
            If _Rst2 IsNot Nothing AndAlso _Rst2.State = 1 Then _Rst2.Close()
        End Try
    End Sub


    Private Sub btn_Imprimir_OP_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir_OP.Click
        ' Relatorio receives 1 here and 2 from the Modelo2 button.
        Relatorio(1)
    End Sub

    Private Sub btn_Imprimir_OP_Modelo2_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir_OP_Modelo2.Click
        Relatorio(2)
    End Sub

    Private Sub btn_Consulta_Estoque_Consumidos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Consulta_Estoque_Consumidos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando se existe Consumo Gerado."
            Application.DoEvents()

            ' The check reads txt_Codigo, while both counts below use lbl_Cod.Text as the entry
            ' code.
            If Not IsNumeric(txt_Codigo.Text) Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub

            If Busca_Count("TBL_ORDEM_PRODUCAO_CONSUMO", "CD_ENTRADA = " & lbl_Cod.Text) > 0 Then
                ' The temporary table is refilled only when consumption rows exist, and the items
                ' form opens only if that refill leaves rows for this entry in TMP_ORDEM_PRODUCAO.
                Call Carregar_Estoque_Ordem_Producao_TMP()

                frm_Principal.st_Status.Text = "Aguarde... Verificando se existe Produção Consumo."
                Application.DoEvents()
                If Busca_Count("TMP_ORDEM_PRODUCAO", "CD_ENTRADA = " & lbl_Cod.Text) > 0 Then
                    ' Variaveis.frm_Chamou holds this form's name while the child form is open.
                    Variaveis.frm_Chamou = Me.Name
                    Call CentraMDIFilho(frm_Principal, frm_PesqOrdem_Producao_Consumo_Itens_Sem_Estoque, 3)
                End If
            Else
                MsgBox("Nenhum Produto de Consumo Localizado Para a Ordem de Produção " & lbl_Cod.Text, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
