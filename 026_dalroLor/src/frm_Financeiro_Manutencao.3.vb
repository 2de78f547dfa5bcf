' Runs the receivables and payables searches of the financial maintenance form, including the
' BAIXAS variants. Each search builds a SQL WHERE body: MontaFiltroCR for receivables and
' MontaFiltroCP for payables. It then deletes the current user's rows from
' DBO.TMP_FINANCEIRO_MANUTENCAO, refills them with one INSERT ... SELECT from the matching view
' filtered by that body, and reloads the grid. The temporary table is split by CD_USUARIO =
' Codigo_Usuario, so each search replaces only that user's rows. Code lists typed into the form
' pass through Lista_Numerica, which reprints them as plain integers before they are joined into
' the SQL text.
Imports ADODB
Imports System.Collections.Generic
Imports System.Globalization

Partial Public Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

#Region "Pesquisar Contas a Receber"

    ''' <summary>
    ''' Receivables search. It checks the user's X_PESQUISA_TITULOS_CR flag and stops if any field
    ''' still has an ErrorProvider message. Then it clears and refills this user's temporary rows
    ''' from SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA and reloads the grid. Any exception, including
    ''' one raised while the filter is built, goes to Trata_Erros.
    ''' </summary>
    Public Sub Contas_AReceber()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão do Usuário."

            ' DoEvents lets the status bar repaint before the blocking permission query runs.
            Application.DoEvents()

            ' Busca_Campo_Tabela gets the method and form names plus the column, table and a WHERE
            ' on the user code. Its result goes through CBool, so the search continues only when
            ' the flag reads as True.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PESQUISA_TITULOS_CR", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão para Pesquisar Contas a Receber!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."

            Application.DoEvents()

            'Verificando ErrorProvider
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' Focus moves to the control holding the error so the user can correct it; nothing
                ' has been written to the temporary table yet at this point.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            'Zera Valor do Saldo Total Selecionado
            lbl_VlSaldo_Total_Selecionado.Text = 0

            'Formata e Limpa Campos Dinamico
            Formata_Campos()

            ' Comando is appended after "WHERE " with no further checks, so the builder must
            ' return a complete boolean expression.
            Dim Comando As String = ""

            'Monta Filtros
            Comando = MontaFiltroCR()

            Dim RsTemp As New ADODB.Recordset

            'Limpa Tabela Temporária
            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."

            ' The DELETE below must run before the INSERT. Without it, rows from this user's
            ' previous search would stay in the table next to the new ones.
            Application.DoEvents()

            'Executa Comando
            CnBanco.Execute("DELETE DBO.TMP_FINANCEIRO_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gravando Títulos."

            ' The INSERT ... SELECT copies all matching view rows in one statement. The user code
            ' is written as a literal first column so every row belongs to this user. CD_CLIENTE
            ' and DS_CLIENTE land in the generic CD_ENTIDADE and DS_ENTIDADE columns, which the
            ' payables paths also use.
            Application.DoEvents()

            'Gravando títulos na Tabela Temporária
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_MANUTENCAO (CD_USUARIO,         " & _
                                                                      "CD_LANCAMENTO, " & _
                                                                      "CD_ENTIDADE, " & _
                                                                      "DS_ENTIDADE, " & _
                                                                      "DT_EMISSAO, " & _
                                                                      "DT_VENCIMENTO, " & _
                                                                      "NR_PARCELA, " & _
                                                                      "NR_DOCUMENTO, " & _
                                                                      "VL_PARCELA, " & _
                                                                      "VL_SALDO, " & _
                                                                      "VL_TITULO)" & _
                                                                      "SELECT                                 " & Codigo_Usuario & ", " & _
                                                                            "CD_LANCAMENTO, " & _
                                                                            "CD_CLIENTE,  " & _
                                                                            "DS_CLIENTE,  " & _
                                                                            "DT_EMISSAO, " & _
                                                                            "DT_VENCIMENTO, " & _
                                                                            "NR_PARCELA, " & _
                                                                            "NR_DOCUMENTO, " & _
                                                                            "VL_PARCELA, " & _
                                                                            "VL_SALDO, " & _
                                                                            "VL_TITULO " & _
                                                                    "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA " & _
                                                                    "WHERE " & Comando)
            ' Reached only after both the DELETE and the INSERT complete; an exception from either
            ' jumps straight to the Catch.
            Loading_Fim(False)

            'Formata e Limpa Campos Dinamico
            Formata_Campos()

            Dim DescCampo As String = String.Empty

            ' When a control has focus, its text is copied into txt_DescCampo before the grid is
            ' reloaded.
            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            'Carrega Grid
            Carrega_Grid()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The reflected method name is added to the message, so the same handler text works
            ' unchanged in each search routine.
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the WHERE body for the payables views from the form's controls. Calling it also
    ''' zeroes the selected-balance label and runs Formata_Campos, so it changes the form as well as
    ''' returning text. Example: with Vencidos checked and Filial "1;3", the result is
    ''' "(CD_LANCAMENTO &gt; 0) AND (DT_VENCIMENTO &lt; ...) AND VL_SALDO &gt; 0 AND CD_FILIAL IN
    ''' (1,3)".
    ''' </summary>
    Public Function MontaFiltroCP()

        ' The seed clause is always present, so every later condition can simply be appended
        ' starting with " AND".
        Dim Comando As String = "(CD_LANCAMENTO > 0)"

        'Zera Valor do Saldo Total Selecionado
        lbl_VlSaldo_Total_Selecionado.Text = 0

        'Formata e Limpa Campos Dinamico
        Formata_Campos()

        ' Primeiro botão
        If X_AVencer.Checked Then
            'A Vencer (Data de Vencimento maior-igual à hoje)
            Comando += " AND (DT_VENCIMENTO >= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
        Else
            ' At most one status clause is added. The options are tested in the order A Vencer,
            ' Vencidos, Em Aberto, Baixados, and the first checked one wins. With none checked,
            ' neither due date nor balance is limited here.
            If X_Vencidos.Checked Then
                'Vencidos (Data de Vencimento menor à hoje)
                Comando += " AND (DT_VENCIMENTO < CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
            Else
                ' Em Aberto compares the due date with the server date on both sides of an OR. In
                ' SQL that holds for every row whose DT_VENCIMENTO is not NULL, so in effect it
                ' keeps rows with VL_SALDO > 0 whatever their due date.
                If X_EmAberto.Checked Then
                    'Em Aberto (Data de Vencimento menor, igual ou maior à hoje)
                    Comando += " AND (DT_VENCIMENTO < CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102) OR DT_VENCIMENTO >= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
                Else
                    ' Baixados keeps rows with no remaining balance. It also switches the value
                    ' filter further down from VL_SALDO to VL_PARCELA.
                    If X_Baixados.Checked Then
                        Comando += " AND (VL_SALDO = 0)"
                    End If
                End If
            End If
        End If

        ' Segundo botão
        If IsDate(txt_DtFinal.Text) Then
            ' Only the end date is tested with IsDate. The start date goes straight through CDate,
            ' so an empty or invalid start date raises, and the caller's Try hands that to
            ' Trata_Erros. Both dates are written as yyyy-MM-dd text inside CONVERT, so the user's
            ' date format never appears in the SQL.
            Comando += " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
        End If

        ' Datas Emissão

        If IsDate(Me.txt_DtEmissao_Final.Text) Then
            ' Emission dates follow the same rule: the range is added only when the end date is
            ' valid, and the start date must then parse as well.
            Comando = Comando & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
        End If

        ' DT_PAGAMENTO is filtered the same way; only this payables builder handles it here.
        If IsDate(txtDtBaixaFinal.Text) Then
            Comando += " AND (DT_PAGAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txtDtBaixaInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txtDtBaixaFinal.Text), "yyyy-MM-dd") & "', 102))"
        End If

        '' Valores

        If X_Baixados.Checked Then
            ' The value range applies only when the upper value is above zero, so zero or a
            ' negative number turns the filter off. Empty or non-numeric text makes CDbl raise.
            ' For Baixados the parcel value is compared instead of the balance.
            If CDbl(txt_VlFinal.Text) > 0 Then
                ' CDbl's result is printed in the current culture, so the comma is swapped for a
                ' point before it goes into the SQL. Under a comma-decimal culture, "10,5" parses
                ' to 10.5, prints as "10,5" and is sent as 10.5.
                Comando += " AND (VL_PARCELA BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
            End If
        Else
            If CDbl(txt_VlFinal.Text) > 0 Then
                Comando += " AND (VL_SALDO BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
            End If
        End If

        '' Documento

        If Trim(txt_NrDocumento_Final.Text) <> "" AndAlso Trim(txt_NrDocumento_Inicial.Text) <> "" Then
            ' Both ends go through Lista_Numerica, so each must parse as a whole number.
            Comando += " AND (NR_DOCUMENTO BETWEEN " & Lista_Numerica(txt_NrDocumento_Inicial.Text, ",") & " AND " & Lista_Numerica(txt_NrDocumento_Final.Text, ",") & ")"
        End If

        '' Empresa

        If Trim(ed_Empresa.Text) <> "" Then
            ' Empresa codes become a chain of equality tests rather than an IN list: "1;2" gives
            ' (CD_EMPRESA = 1 OR CD_EMPRESA = 2). The outer parentheses keep the OR from breaking
            ' out of the AND chain.
            Comando += " AND (CD_EMPRESA = " & Lista_Numerica(ed_Empresa.Text, " OR CD_EMPRESA = ") & ")"
        End If

        '' Filial

        If Trim(ed_Filial.Text) <> "" Then
            ' The remaining code filters use IN lists. For example, Lista_Numerica turns "4; 9"
            ' into "4,9", giving CD_FILIAL IN (4,9).
            Comando += " AND CD_FILIAL IN (" & Lista_Numerica(ed_Filial.Text, ",") & ")"
        End If

        '' Entidade

        If Trim(txt_Entidade.Text) <> "" Then
            ' Entidade is matched against CD_FORNECEDOR, the supplier column of the payables
            ' views.
            Comando += " AND CD_FORNECEDOR IN (" & Lista_Numerica(txt_Entidade.Text, ",") & ")"
        End If

        '' Conta-Corrente

        If Trim(txt_Conta_Corrente.Text) <> "" Then
            Comando += " AND CD_CONTA_CORRENTE IN (" & Lista_Numerica(txt_Conta_Corrente.Text, ",") & ")"
        End If

        '' Grupo

        If Trim(txt_Grupo.Text) <> "" Then
            Comando += " AND CD_GRUPO IN (" & Lista_Numerica(txt_Grupo.Text, ",") & ")"
        End If

        '' Forma de Pagamento

        If Trim(txt_FrPagto.Text) <> "" Then
            Comando += " AND CD_FORMA_PAGAMENTO IN (" & Lista_Numerica(txt_FrPagto.Text, ",") & ")"
        End If

        '' Carteira

        If Trim(txt_Carteira.Text) <> "" Then
            Comando += " AND CD_CARTEIRA IN (" & Lista_Numerica(txt_Carteira.Text, ",") & ")"
        End If

        ''Moeda

        If Trim(txt_Moeda.Text) <> "" Then
            ' Each of these texts must hold only integers separated by ";". An empty piece, such
            ' as one after a trailing ";", makes Lista_Numerica throw.
            Comando += " AND CD_MOEDA IN (" & Lista_Numerica(txt_Moeda.Text, ",") & ")"
        End If

        ' Returns through the function name; callers place the result after "WHERE ".
        MontaFiltroCP = Comando

    End Function

    ''' <summary>
    ''' Splits the text on ";", parses each piece as an integer in the invariant culture, and joins
    ''' the reprinted values with Separador. NumberStyles.Integer accepts surrounding blanks and a
    ''' leading sign only. So " 007;-3" with "," gives "7,-3", while "1.5", "abc" or an empty piece
    ''' raise FormatException. Values beyond the Decimal range raise OverflowException. The result
    ''' holds only digits, minus signs and Separador.
    ''' </summary>
    Private Function Lista_Numerica(ByVal Texto As String, ByVal Separador As String) As String
        Dim Valores As New List(Of String)
        For Each Parte As String In Texto.Split(";"c)
            Valores.Add(Decimal.Parse(Parte, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture))
        Next
        Return String.Join(Separador, Valores)
    End Function

    ''' <summary>
    ''' Payables search, following the same sequence as Contas_AReceber but gated by
    ''' X_PESQUISA_TITULOS_CP and reading SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA. The label reset
    ''' and Formata_Campos run inside MontaFiltroCP, and there is no second Formata_Campos call
    ''' after the insert.
    ''' </summary>
    Public Sub Contas_APagar()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão do Usuário."

            Application.DoEvents()

            ' Same permission lookup as the receivables search, reading the X_PESQUISA_TITULOS_CP
            ' column for the current user.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_PESQUISA_TITULOS_CP", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")) Then
                MsgBox("Usuário sem Permissão para Pesquisar Contas a Pagar!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Pagar."

            Application.DoEvents()

            'Verificando ErrorProvider
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The filter is built only after the ErrorProvider check passes, so the label reset
            ' and formatting inside MontaFiltroCP happen only for a form that validates.
            Dim Comando As String = ""

            'Monta Filtros
            Comando = MontaFiltroCP()

            Dim RsTemp As New ADODB.Recordset

            'Limpa Tabela Temporária
            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."

            Application.DoEvents()

            'Executa Comando
            CnBanco.Execute("DELETE DBO.TMP_FINANCEIRO_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gravando Títulos."

            ' Unlike the receivables search, DT_PAGAMENTO is copied too, and the supplier code and
            ' name fill CD_ENTIDADE and DS_ENTIDADE.
            Application.DoEvents()

            'Gravando títulos na Tabela Temporária
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_MANUTENCAO (CD_USUARIO,         " & _
                                                                      "CD_LANCAMENTO, " & _
                                                                      "CD_ENTIDADE,    " & _
                                                                      "DS_ENTIDADE,   " & _
                                                                      "DT_EMISSAO, " & _
                                                                      "DT_VENCIMENTO, " & _
                                                                      "DT_PAGAMENTO, " & _
                                                                      "NR_PARCELA, " & _
                                                                      "NR_DOCUMENTO, " & _
                                                                      "VL_PARCELA, " & _
                                                                      "VL_SALDO, " & _
                                                                      "VL_TITULO)" & _
                                                                      "SELECT                                 " & Codigo_Usuario & ", " & _
                                                                            "CD_LANCAMENTO, " & _
                                                                            "CD_FORNECEDOR,  " & _
                                                                            "DS_FORNECEDOR, " & _
                                                                            "DT_EMISSAO, " & _
                                                                            "DT_VENCIMENTO, " & _
                                                                            "DT_PAGAMENTO, " & _
                                                                            "NR_PARCELA, " & _
                                                                            "NR_DOCUMENTO, " & _
                                                                            "VL_PARCELA, " & _
                                                                            "VL_SALDO, " & _
                                                                            "VL_TITULO " & _
                                                                     "FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA " & _
                                                                     "WHERE " & Comando)
            ' As in the other paths, the loading indicator ends only after both statements
            ' succeed.
            Loading_Fim(False)

            Dim DescCampo As String = String.Empty

            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            'Carrega Grid
            Carrega_Grid()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Pesquisar Baixas de Contas a Receber"

    ''' <summary>
    ''' Receivables BAIXAS search. It has no permission check, only the ErrorProvider test, then the
    ''' same delete, insert and reload cycle using MontaFiltroCR over
    ''' SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.
    ''' </summary>
    Public Sub ContasAReceberBaixas()
        Try

            'Verificando ErrorProvider
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Comando As String = ""

            'Monta Filtros
            Comando = MontaFiltroCR()

            Dim RsTemp As New ADODB.Recordset

            'Limpa Tabela Temporária
            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."

            ' No status message is set between the DELETE and the INSERT here, so the clearing
            ' message stays visible during both. The INSERT also fills CD_ITEM from CD_ID and
            ' CD_ORIGEM from CD_ORIGEM_DADOS, so these rows carry those view columns next to
            ' CD_LANCAMENTO.
            Application.DoEvents()

            'Executa Comando
            CnBanco.Execute("DELETE DBO.TMP_FINANCEIRO_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            'Gravando títulos na Tabela Temporária
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_MANUTENCAO (CD_USUARIO,         " & _
                                                                      "CD_LANCAMENTO, " & _
                                                                      "CD_ITEM, " & _
                                                                      "CD_ORIGEM, " & _
                                                                      "CD_ENTIDADE,    " & _
                                                                      "DS_ENTIDADE, " & _
                                                                      "DT_PAGAMENTO, " & _
                                                                      "DT_EMISSAO, " & _
                                                                      "DT_VENCIMENTO, " & _
                                                                      "NR_PARCELA, " & _
                                                                      "NR_DOCUMENTO, " & _
                                                                      "VL_PARCELA, " & _
                                                                      "VL_SALDO, " & _
                                                                      "VL_TITULO)" & _
                                                                      "SELECT                                 " & Codigo_Usuario & ", " & _
                                                                            "CD_LANCAMENTO, " & _
                                                                            "CD_ID, " & _
                                                                            "CD_ORIGEM_DADOS, " & _
                                                                            "CD_CLIENTE,  " & _
                                                                            "DS_CLIENTE, " & _
                                                                            "DT_PAGAMENTO, " & _
                                                                            "DT_EMISSAO, " & _
                                                                            "DT_VENCIMENTO, " & _
                                                                            "NR_PARCELA, " & _
                                                                            "NR_DOCUMENTO, " & _
                                                                            "VL_PARCELA, " & _
                                                                            "VL_SALDO, " & _
                                                                            "VL_TITULO " & _
                                                                     "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS " & _
                                                                     "WHERE " & Comando)
            Loading_Fim(False)

            Dim DescCampo As String = String.Empty

            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            'Carrega Grid
            Carrega_Grid()

            ' The status returns to "Pronto." only on the success path.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Pesquisar Baixas de Contas a Pagar"

    ''' <summary>
    ''' Payables BAIXAS search. Neither a permission check nor an ErrorProvider check runs before
    ''' MontaFiltroCP. Invalid field values therefore surface as exceptions from the filter builder
    ''' and are reported through Trata_Erros.
    ''' </summary>
    Public Sub ContasAPagarBaixas()
        Try

            Dim Comando As String = ""

            'Monta Filtros
            Comando = MontaFiltroCP()

            Dim RsTemp As New ADODB.Recordset

            'Limpa Tabela Temporária
            Loading_Inicia(False)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."

            ' In this INSERT, the VL_TITULO column receives the view's VL_PAGAMENTO, and CD_ITEM
            ' and CD_ORIGEM come from CD_ID and CD_ORIGEM_DADOS, as in the receivables BAIXAS
            ' path.
            Application.DoEvents()

            'Executa Comando
            CnBanco.Execute("DELETE DBO.TMP_FINANCEIRO_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            'Gravando títulos na Tabela Temporária
            CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_MANUTENCAO (CD_USUARIO,         " & _
                                                                      "CD_LANCAMENTO, " & _
                                                                      "CD_ITEM, " & _
                                                                      "CD_ORIGEM, " & _
                                                                      "CD_ENTIDADE,    " & _
                                                                      "DS_ENTIDADE, " & _
                                                                      "DT_PAGAMENTO,  " & _
                                                                      "DT_EMISSAO, " & _
                                                                      "DT_VENCIMENTO, " & _
                                                                      "NR_PARCELA, " & _
                                                                      "NR_DOCUMENTO, " & _
                                                                      "VL_PARCELA, " & _
                                                                      "VL_SALDO, " & _
                                                                      "VL_TITULO)" & _
                                                                      "SELECT                                 " & Codigo_Usuario & ", " & _
                                                                            "CD_LANCAMENTO, " & _
                                                                            "CD_ID, " & _
                                                                            "CD_ORIGEM_DADOS, " & _
                                                                            "CD_FORNECEDOR,  " & _
                                                                            "DS_FORNECEDOR, " & _
                                                                            "DT_PAGAMENTO, " & _
                                                                            "DT_EMISSAO, " & _
                                                                            "DT_VENCIMENTO, " & _
                                                                            "NR_PARCELA, " & _
                                                                            "NR_DOCUMENTO, " & _
                                                                            "VL_PARCELA, " & _
                                                                            "VL_SALDO, " & _
                                                                            "VL_PAGAMENTO " & _
                                                                     "FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_BAIXAS " & _
                                                                     "WHERE " & Comando)
            ' Loading_Fim, the focused-control text copy and Carrega_Grid follow the same order as
            ' in the other three searches.
            Loading_Fim(False)

            Dim DescCampo As String = String.Empty

            If Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            'Carrega Grid
            Carrega_Grid()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
