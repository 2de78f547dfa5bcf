' Form logic for an incoming purchase invoice identified by the numeric code in lbl_Cod.Text. One
' action revalues the invoice and its items from the newest currency quotation, then runs tax and
' total stored procedures. Another creates one service order per serial-number item inside a
' transaction. Other handlers save the record and open a detail screen, open a change-log search,
' and format the rate and other-expenses boxes. After writing, handlers copy the code into
' Codigo_Pesquisado and call Localizar so the form reloads the record.
Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Disable Warning IDE1006 ' Regras de Nomenclatura
#Enable Warning IDE1006 ' Regras de Nomenclatura

    ''' <summary>
    ''' Revalues a saved invoice in three steps: the header rate, then each item with its tax
    ''' procedure, then the invoice totals. It stops silently when Set_Registro_Bloqueado returns
    ''' True or when the invoice or currency code is not numeric.
    ''' </summary>
    Private Sub btn_AtualizarValorDaUltimaCotacao_Click(sender As Object, e As EventArgs) Handles btn_AtualizarValorDaUltimaCotacao.Click
        Try
            If Procedures.Set_Registro_Bloqueado(True, 1, TbNFEntrada, Me) Then Exit Sub
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub
            ' Only status 1 allows revaluation. Any other status shows a warning and nothing is
            ' written.
            If ed_Status.Text <> 1 Then
                MsgBox("Status não Permite Atualização no Valor da Cotação de Moeda!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            '....................................................................................................
            'Carrega Ultima Cotação da Moeda
            '....................................................................................................
            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Última Cotação."
            ' DoEvents lets the status bar repaint before the blocking database calls that follow.
            Application.DoEvents()
            Dim TbGeral As New ADODB.Recordset
            With TbGeral
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' checks below rely on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' Quotations are sorted newest first, so the current row after opening is the latest
            ' quotation and only that row is read.
            Dim Sql As String = "SELECT DT_COTACAO, VL_COTACAO " &
            "FROM DBO.TBL_FINANCEIRO_MOEDAS_COTACAO " &
            "WHERE (CD_MOEDA = " & txt_Moeda.Text & ") ORDER BY DT_COTACAO DESC"
            Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbGeral, Sql)
            Sql = String.Empty
            If TbGeral.RecordCount > 0 Then
                frm_Principal.st_Status.Text = "Aguarde... Buscando Valor Última Cotação."
                Application.DoEvents()
                ' A zero or negative rate would zero or negate every item value, so it is refused
                ' before anything is written.
                If CDbl(TbGeral.Fields("VL_COTACAO").Value) <= 0 Then
                    MsgBox("Valor da Última Cotação é Menor ou Igual a Zero!" & vbNewLine &
                           "Atualização não pode ser Realizada", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    TbGeral.Close()
                    Exit Sub
                End If
                '....................................................................................................
                'CONFIRMA ATUALIZAR VALORES DA COTAÇÃO
                '....................................................................................................
                If MsgBox("Confirma Atualizar o Valor da Cotação da Nota Fiscal?" & vbNewLine &
                          "Data Última Cotação: " & Format(CDate(TbGeral.Fields("DT_COTACAO").Value), "dd/MM/yyyy") & vbNewLine &
                          "Valor Última Cotação: " & Format(CDbl(TbGeral.Fields("VL_COTACAO").Value), "#,####0.0000"),
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then TbGeral.Close() : Exit Sub
                '....................................................................................................
                Dim Valor_Cotacao As String = TbGeral.Fields("VL_COTACAO").Value
                '....................................................................................................
                'ATUALIZA COTAÇÃO NA NOTA FISCAL
                '....................................................................................................
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Cotação da Nota Fiscal."
                Application.DoEvents()
                ' CDbl converted to text follows the current culture, so the decimal comma is
                ' swapped for a dot to form a valid SQL literal. For example, 5,4321 is written as
                ' 5.4321.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET VL_COTACAO = " & Replace(CDbl(TbGeral.Fields("VL_COTACAO").Value), ",", ".") & " WHERE CD_ENTRADA = " & lbl_Cod.Text)
                ' The rate was copied into Valor_Cotacao before this close, so the item loop can
                ' still use it. A recordset must be closed before it is opened again with the item
                ' query.
                If TbGeral.State = 1 Then TbGeral.Close()
                '....................................................................................................
                'ATUALIZA VALORES DOS ITENS NAS NOTAS
                '....................................................................................................
                Sql = "SELECT CD_MATERIAL, CD_ITEM, CD_CME, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA " &
                "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                "WHERE (CD_ENTRADA = " & lbl_Cod.Text & ")"
                ' Reopens the same recordset with every item of this invoice, including the
                ' foreign-currency values the new local values come from.
                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbGeral, Sql)
                Sql = String.Empty
                If TbGeral.RecordCount > 0 Then
                    Do While Not TbGeral.EOF
                        '....................................................................................................
                        'ATUALIZA ITENS DA NOTA COM NOVA COTAÇÃO
                        '....................................................................................................
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Cotação da Nota."
                        Application.DoEvents()
                        ' Each item's local value is the rate times its foreign-currency value.
                        ' For example, rate 5.25 times unit 3 gives VL_UNITARIO 15.75, and the
                        ' comma swap keeps it a valid literal.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS SET VL_UNITARIO = " & Replace(CDbl(Valor_Cotacao) * CDbl(TbGeral.Fields("VL_UNITARIO_MOEDA").Value), ",", ".") & ", VL_TOTAL = " & Replace(CDbl(Valor_Cotacao) * CDbl(TbGeral.Fields("VL_TOTAL_MOEDA").Value), ",", ".") & " WHERE (CD_ENTRADA = " & lbl_Cod.Text & ") AND (CD_ITEM = " & TbGeral.Fields("CD_ITEM").Value & ")")
                        '....................................................................................................
                        'RECALCULA IMPOSTOS DOS ITENS NA NOTA FISCAL
                        '....................................................................................................
                        frm_Principal.st_Status.Text = "Aguarde... Calculando Impostos."
                        Application.DoEvents()
                        ' Runs once per item, right after that item's values are rewritten, with
                        ' invoice code, item, CME and material as positional arguments.
                        ConexaoBd.CnBanco.Execute("SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA " & lbl_Cod.Text & "," & TbGeral.Fields("CD_ITEM").Value & "," & TbGeral.Fields("CD_CME").Value & "," & TbGeral.Fields("CD_MATERIAL").Value)
                        '....................................................................................................
                        TbGeral.MoveNext()
                    Loop
                    frm_Principal.st_Status.Text = "Aguarde... Calculando Totais."
                    Application.DoEvents()
                    ' Totals are recalculated once, after the loop. When the invoice has no items,
                    ' neither the loop nor this call runs, although the header rate was already
                    ' updated.
                    ConexaoBd.CnBanco.Execute("SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA " & lbl_Cod.Text)
                End If
            Else
                ' No quotation exists for the currency, so nothing has been written. The handler
                ' releases the recordset and stops.
                MsgBox("Nenhuma Cotação de Moeda Localizada!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                TbGeral.Close()
                TbGeral = Nothing
                Exit Sub
            End If
            '....................................................................................................
            TbGeral.Close()
            TbGeral = Nothing
            ' Reached after a quotation was applied, whether or not the invoice had items.
            MsgBox("VALORES DA COTAÇÃO DA NOTA FISCAL ATUALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            '....................................................................................................
            'ATUALIZA DADOS NA TELA
            '....................................................................................................
            Codigo_Pesquisado = lbl_Cod.Text
            ' Setting Codigo_Pesquisado before Localizar makes the form show the record with its
            ' recalculated values.
            Localizar()
            '....................................................................................................
        Catch Ex As Exception
            ' Any exception is reported through Trata_Erros with the method name added.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Disable Warning IDE1006 ' Regras de Nomenclatura
    Private Sub txt_VlCotacao_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.GotFocus
#Enable Warning IDE1006 ' Regras de Nomenclatura
        ' Passes the hint text and mode 0 to ComFocus when the rate box gains focus.
        ComFocus(Me, txt_VlCotacao, "Valor da Cotação da Moeda.", 0)
    End Sub

#Disable Warning IDE1006 ' Regras de Nomenclatura
    Private Sub txt_VlCotacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
#Enable Warning IDE1006 ' Regras de Nomenclatura
        ' NumerosD receives the key code and the current text of the active control. The character
        ' it returns replaces the typed key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

#Disable Warning IDE1006 ' Regras de Nomenclatura
    Private Sub txt_VlCotacao_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCotacao.LostFocus
#Enable Warning IDE1006 ' Regras de Nomenclatura
        ' Mode 1 is passed to SemFocus when the rate box loses focus.
        SemFocus(Me, txt_VlCotacao, 1)
    End Sub

#Disable Warning IDE1006 ' Regras de Nomenclatura
    Private Sub txt_VlCotacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating
#Enable Warning IDE1006 ' Regras de Nomenclatura
        Try
            ' When the text equals txt_DescCampo, no validation or formatting is done.
            If txt_VlCotacao.Text = txt_DescCampo Then Exit Sub
            ' A rate of zero is replaced with 1, so the box never keeps a zero rate. Non-numeric
            ' text makes CDbl throw, and the catch reports it.
            If CDbl(txt_VlCotacao.Text) = 0 Then txt_VlCotacao.Text = 1
            ' Formatting runs only after the zero check, so a replaced 1 is formatted too.
            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Disable Warning IDE1006 ' Regras de Nomenclatura
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
#Enable Warning IDE1006 ' Regras de Nomenclatura
        ' The change log can be opened only for a record that already has a numeric code.
        If Not IsNumeric(lbl_Cod.Text) Then
            Exit Sub
        End If
        ' frm_Nome is assigned before Centra_Pesquisa runs, because the call itself passes only
        ' the search form, an empty string and two flags.
        frm_Nome = Name
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

#Disable Warning IDE1006 ' Regras de Nomenclatura
    Private Sub txt_vlOutras_Despesas_GotFocus(sender As Object, e As EventArgs) Handles txt_VlOutras_Despesas.GotFocus
#Enable Warning IDE1006 ' Regras de Nomenclatura
        ComFocus(Me, txt_VlOutras_Despesas, "Outros Valores.", 0)
    End Sub

#Disable Warning IDE1006 ' Regras de Nomenclatura
    Private Sub txt_vlOutras_Despesas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlOutras_Despesas.KeyPress
#Enable Warning IDE1006 ' Regras de Nomenclatura
        ' Handled comes from Verifica_Itens. The key is still passed through NumerosD afterwards,
        ' whatever Verifica_Itens returned.
        e.Handled = Verifica_Itens()
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

#Disable Warning IDE1006 ' Regras de Nomenclatura
    Private Sub txt_vlOutras_Despesas_LostFocus(sender As Object, e As EventArgs) Handles txt_VlOutras_Despesas.LostFocus
#Enable Warning IDE1006 ' Regras de Nomenclatura
        SemFocus(Me, txt_VlOutras_Despesas, 1)
    End Sub

#Disable Warning IDE1006 ' Regras de Nomenclatura
    Private Sub txt_vlOutras_Despesas_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlOutras_Despesas.Validating
#Enable Warning IDE1006 ' Regras de Nomenclatura
        Try
            ' Same txt_DescCampo skip as the rate box, but with no zero replacement, so zero is
            ' allowed here.
            If txt_VlOutras_Despesas.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Disable Warning IDE1006 ' Regras de Nomenclatura
    Private Sub txt_VlOutras_Despesas_TextChanged(sender As Object, e As EventArgs) Handles txt_VlOutras_Despesas.TextChanged
#Enable Warning IDE1006 ' Regras de Nomenclatura
        ' Every text change sets X_Alterou_Valores, including changes made in code, such as
        ' formatting.
        X_Alterou_Valores = True
    End Sub

#Disable Warning IDE1006 ' Regras de Nomenclatura
    Private Sub btn_DocumentosDeArrecadacaoReferenciados_Click(sender As Object, e As EventArgs) Handles btn_DocumentosDeArrecadacaoReferenciados.Click
#Enable Warning IDE1006 ' Regras de Nomenclatura
        Try
            ' Set_Registro_Bloqueado
            If Procedures.Set_Registro_Bloqueado(True, 1, TbNFEntrada, Me) Then Exit Sub
            ' SALVA REGISTRO
            If Not IsNumeric(lbl_Cod.Text) Then
                ' A record without a code is saved first. If the code is still not numeric, the
                ' save did not produce a record and the detail screen is not opened.
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                ' An existing record offers to save only when the user's permission row has
                ' X_ALTERAR True and btn_Editar is disabled. Otherwise it goes straight to the
                ' detail screen.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If
            ' CHAMA TELA DOS DOCUMENTOS DE ARRECADAÇÃO DA NOTA FISCAL DE COMPRA
            Procedures.Centra_Detalhamento(frm_NotaFiscal_Entrada_Documento_Arrecadacao, 4)
            '....................................................................................................
            'ATUALIZA DADOS NA TELA
            '....................................................................................................
            Codigo_Pesquisado = lbl_Cod.Text
            ' Reloads the invoice after the detail screen so the form reflects changes made there.
            Localizar()
            '....................................................................................................
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Disable Warning IDE1006 ' Regras de Nomenclatura
    Private Sub btn_GerarOrdemDeServico_Click(sender As Object, e As EventArgs) Handles btn_GerarOrdemDeServico.Click
#Enable Warning IDE1006 ' Regras de Nomenclatura
        ' All order-generation logic is in Gerar_Ordem_Servico_Numeros_Serie, so the button only
        ' calls it.
        Gerar_Ordem_Servico_Numeros_Serie()
    End Sub

    ''' <summary>
    ''' Creates service orders for an invoice that has serial numbers and no earlier order. It asks
    ''' for confirmation, then inserts one order per row of the serial-number view inside a
    ''' transaction, filling equipment data from the material record.
    ''' </summary>
    Private Sub Gerar_Ordem_Servico_Numeros_Serie()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Exit Sub
            End If
            ' With no serial-number rows for this invoice, no order can be built, so the user is
            ' warned and nothing else runs.
            If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", "CD_ENTRADA = " & lbl_Cod.Text) <= 0 Then
                MsgBox("Nenhum Número de Série Lançado!" & vbNewLine & "Impossível Gerar a Ordem de Serviço.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            Else
                Dim TbGeral As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With TbGeral
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                ' Existing orders are found by CD_NOTA_ENTRADA. CLng throws on non-numeric text in
                ' txt_Codigo, and the catch reports it.
                Dim Sql As String = "SELECT CD_ORDEM " &
                "FROM DBO.TBL_ORDEM_SERVICO " &
                "WHERE CD_NOTA_ENTRADA = " & CLng(txt_Codigo.Text)
                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbGeral, Sql)
                Sql = String.Empty
                If TbGeral.RecordCount > 0 Then
                    Dim TextoGera As String = ""
                    ' Lists every existing order code, one per line prefixed with ": ", before
                    ' refusing to generate again.
                    While TbGeral.EOF = False
                        TextoGera &= ": " & TbGeral.Fields("CD_ORDEM").Value & vbNewLine
                        TbGeral.MoveNext()
                    End While
                    MsgBox("Atenção! Ordem de Serviço já Gerada com essa Nota!" & vbNewLine & "Código das Ordens de Serviços: " & vbNewLine & TextoGera, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    TbGeral.Close()
                    Exit Sub
                Else
                    TbGeral.Close()
                    TbGeral = Nothing
                End If
                ' DefaultButton2 makes No the default answer, so pressing Enter does not create
                ' orders.
                If MsgBox("Confirma Geração da Ordem de Serviço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                '....................................................................................................
                'FIM WAITING
                '....................................................................................................
                If Not Procedures.Transacao_Iniciar(Me) Then Exit Sub
                '....................................................................................................
                ' INICIO WAITING
                '....................................................................................................
                Dim TbItens As New ADODB.Recordset
                ' TbRef is reused for each item's material lookup. Everything between
                ' Transacao_Iniciar and Transacao_Finalizar is undone by Transacao_Cancelar in the
                ' catch if an exception occurs.
                Dim TbRef As New ADODB.Recordset
                TbRef.ActiveConnection = ConexaoBd.CnBanco
                TbRef.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                '....................................................................................................
                Dim X_Numero_Ordem As Long = 0
                Dim X_Texto_Todas_OS As String = ""
                '....................................................................................................
                'INICIO ITENS
                '....................................................................................................
                '....................................................................................................
                'PESQUISA I TENS
                '....................................................................................................
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens da NF Entrada."
                Application.DoEvents()
                With TbItens
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DS_NR_SERIE, VL_UNITARIO, VL_TOTAL " &
                            "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE_OS " &
                            "WHERE CD_ENTRADA = " & lbl_Cod.Text
                    ' A client-side cursor opened here makes RecordCount reliable for the check
                    ' below.
                    .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Sql = String.Empty
                    If .RecordCount > 0 Then
                        Dim X_Cont As Long = 1
                        Do While Not .EOF
                            '....................................................................................................
                            'GRAVA CABECALHO DA NOTA FILHA
                            '....................................................................................................
                            frm_Principal.st_Status.Text = "Aguarde Gerando Cabecalho OS."
                            Application.DoEvents()
                            ' Copies the invoice header into a new order: fixed origin 16 and
                            ' status 1, supplier as client, today as delivery and issue date, and
                            ' a rate of 1 when VL_COTACAO is null. Each item row gets its own
                            ' order carrying the invoice-level total.
                            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ORDEM_SERVICO(CD_EMPRESA, CD_FILIAL, CD_USUARIO,                 CD_USUARIOAT,        CD_ORIGEM_DADOS, CD_STATUS, DT_CADASTRO, DT_ATUALIZACAO, DT_ENTREGA,                    CD_CLIENTE,    CD_CARTEIRA, CD_FORMA_PAGAMENTO, DT_EMISSAO,                    DS_CLIENTE,    DS_OBS, NR_TELEFONE,            VL_TOTAL, NR_ITENS, NR_PLACA, NR_DOCUMENTO_ENTRADA, CD_NOTA_ENTRADA, VL_COTACAO)SELECT" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab &
                                                      "   CD_EMPRESA, CD_FILIAL, " & Codigo_Usuario & " , " & Codigo_Usuario & ", 16,              1,         GETDATE(),   GETDATE(),      CONVERT(DATE, GETDATE(), 102), CD_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CONVERT(DATE, GETDATE(), 102), DS_FORNECEDOR, DS_OBS, NR_TELEFONE_FORNECEDOR, VL_TOTAL, NR_ITENS, NR_PLACA, NR_DOCUMENTO,         CD_ENTRADA,      ISNULL(VL_COTACAO, 1) FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = " & lbl_Cod.Text)
                            ' The new order's key comes from Busca_Identity right after the
                            ' insert. GravarMD5 is then called with a CD_ORDEM filter for that
                            ' order.
                            X_Numero_Ordem = Busca_Identity("TBL_ORDEM_SERVICO")
                            GravarMD5(String.Format("CD_ORDEM = {0}", X_Numero_Ordem), "TBL_ORDEM_SERVICO", "")
                            '....................................................................................................
                            'PEGA CONTRATO DA ORDEM
                            '....................................................................................................
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Equipamento."
                            Application.DoEvents()
                            With TbRef
                                ' State 1 means open, so the previous item's lookup is closed
                                ' before the next one is opened.
                                If .State = 1 Then .Close()
                                Sql = "SELECT CD_MARCA, CD_MODELO " &
                                "FROM DBO.TBL_MATERIAIS " &
                                "WHERE CD_MATERIAL = " & TbItens.Fields("CD_MATERIAL").Value
                                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                                Sql = String.Empty
                                ' Equipment fields are filled only when the material exists.
                                ' Otherwise the order keeps just the copied header.
                                If .RecordCount > 0 Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Equipamento da OS."
                                    Application.DoEvents()
                                    ' Text values have single quotes doubled and become NULL when
                                    ' DBNull. For example, serial AB'12 is written as 'AB''12'.
                                    ' Numeric codes go in unquoted, or NULL when not numeric.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORDEM_SERVICO SET NR_SERIE = " & IIf(Not IsDBNull(TbItens.Fields("DS_NR_SERIE").Value), "'" & Replace(TbItens.Fields("DS_NR_SERIE").Value & "", "'", "''") & "'", "NULL") & ", DS_EQUIPAMENTO = " & IIf(Not IsDBNull(TbItens.Fields("DS_MATERIAL").Value), "'" & Replace(TbItens.Fields("DS_MATERIAL").Value & "", "'", "''") & "'", "NULL") & ", CD_EQUIPAMENTO = " & IIf(IsNumeric(TbItens.Fields("CD_MATERIAL").Value), TbItens.Fields("CD_MATERIAL").Value, "NULL") & ", CD_MARCA = " & IIf(IsNumeric(TbRef.Fields("CD_MARCA").Value), TbRef.Fields("CD_MARCA").Value, "NULL") & ", CD_MODELO = " & IIf(IsNumeric(TbRef.Fields("CD_MODELO").Value), TbRef.Fields("CD_MODELO").Value, "NULL") & " WHERE CD_ORDEM = " & X_Numero_Ordem)
                                    ' The hash call is repeated after the equipment update with
                                    ' the same CD_ORDEM filter.
                                    GravarMD5(String.Format("CD_ORDEM = {0}", X_Numero_Ordem), "TBL_ORDEM_SERVICO", "")
                                End If
                            End With
                            ' Builds the list for the message. Orders 101, 102 and 103 give "101 -
                            ' 102 - 103".
                            If Trim(X_Texto_Todas_OS) = "" Then
                                X_Texto_Todas_OS = X_Numero_Ordem
                            Else
                                X_Texto_Todas_OS = X_Texto_Todas_OS & " - " & X_Numero_Ordem
                            End If
                            X_Cont += 1
                            .MoveNext()
                        Loop
                    End If
                    ' Closing the recordset happens after the loop whether or not any rows were
                    ' found.
                    .Close()
                End With
                TbItens = Nothing
                '....................................................................................................
                ' FIM ITENS
                '....................................................................................................
                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                '....................................................................................................
                'FIM WAITING
                '....................................................................................................
                If Not Procedures.Transacao_Finalizar(Me) Then Exit Sub
                ' The success message appears only when Transacao_Finalizar returns True.
                MsgBox("ORDENS DE SERVIÇOS GERADA COM SUCESSO!" & vbNewLine & "Códigos da Ordens de Serviço: " & X_Texto_Todas_OS, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                X_Numero_Ordem = 0
            End If
        Catch Ex As Exception
            Try
                ' The rollback is wrapped in its own Try, so a failure while cancelling does not
                ' hide the original error reported next.
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
