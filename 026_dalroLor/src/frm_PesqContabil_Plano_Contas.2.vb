' Searches the chart of accounts in the SEL_CONTABIL_PLANO_CONTAS view and hands chosen accounts
' back to the calling form. Pesquisar builds a SQL WHERE clause from the active company, the
' calling form held in frm_Chamou, the search text and the two combo boxes, then binds the result
' to the grid and navigator. When X_Mostra_Conta_Dependente is set, a first query finds the
' matching accounts and the main query loads every ancestor classification instead. A
' BindingSource filter then narrows the grid back to the matches plus 'S' type rows. Multi_Selecao
' writes the selected codes into the report form chosen by frm_Chamou and closes this form.
Imports ADODB

Partial Public Class frm_PesqContabil_Plano_Contas
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Chooses the match mode for text fields in Pesquisar: index 0 means "starts with", any other
  ''' index means "contains".
  ''' </summary>
  Friend WithEvents cmb_Metodo As System.Windows.Forms.ComboBox
  ''' <summary>
  ''' Chooses the searched column in Pesquisar: 0 account code, 1 description, 2 CPF/CNPJ, 3
  ''' classification, 4 linked account.
  ''' </summary>
  Friend WithEvents cmb_Campos As System.Windows.Forms.ComboBox

#Region "Declaração de Variáveis"

  ''' <summary>
  ''' When True and the search text is not blank, Pesquisar replaces the result with the matched
  ''' accounts' ancestor classifications and then filters the grid.
  ''' </summary>
  Private X_Mostra_Conta_Dependente As Boolean

#End Region


  ''' <summary>
  ''' Builds the filter, runs the query and fills dgv_Pesquisa; any exception, including a failed
  ''' Long.Parse of the search text, ends in Trata_Erros.
  ''' </summary>
  Private Sub Pesquisar()
    Try
      ' Every caller-specific branch below reads frm_Chamou, so when it is empty the form's own
      ' name is used.
      If frm_Chamou = "" Then
        frm_Chamou = frm_Nome
      End If

      Dim Ds_Filtro As String
      Dim Ds_Comando As String
      Dim Ds_Dados As DataSet = New DataSet
      Dim Bs_Pesquisa As BindingSource = New BindingSource

      If Not Get_Texto_Pesquisa(txt_Texto, True) Then
        Exit Sub
      End If

      ' The company code comes from frmAcertoFinanceiroOperacoes.txtEmpresa only when that form
      ' opened the search, otherwise from Codigo_Empresa.
      Ds_Filtro = String.Format("(CD_CONTA > 0) AND (CD_EMPRESA =  {0})",
                                  If(frm_Nome = "frmAcertoFinanceiroOperacoes",
                                      Long.Parse(frmAcertoFinanceiroOperacoes.txtEmpresa.Text).ToString(),
                                      Codigo_Empresa))

      ' Blank classification lists fall back to "1" for receivables and "2" for payables before
      ' the baixa branch uses them.
      If Trim(Ds_Classificacao_Pesquisa_Conta_Contabil_Baixa_CR) = "" Then
        Ds_Classificacao_Pesquisa_Conta_Contabil_Baixa_CR = "1"
      End If
      If Trim(Ds_Classificacao_Pesquisa_Conta_Contabil_Baixa_CP) = "" Then
        Ds_Classificacao_Pesquisa_Conta_Contabil_Baixa_CP = "2"
      End If
      Select Case frm_Chamou

        Case "frm_Entidades_Conta_Contabil_Cliente"
          Ds_Filtro = Ds_Filtro & " AND (DS_CLASSIFICACAO LIKE '1%')"

        Case "frm_Entidades_Conta_Contabil_Fornecedor"
          Ds_Filtro = Ds_Filtro & " AND (DS_CLASSIFICACAO LIKE '2%')"

        Case "frm_Financeiro_Baixa_Titulos_Baixa"
          Select Case Mid(frm_Financeiro_Baixa_Titulos_Baixa.lab_Origem.Text, 1, 2)

            Case "CR"
              ' A list such as "1;3" becomes IN ('1','3'), matching the first character of
              ' DS_CLASSIFICACAO.
              Ds_Filtro = Ds_Filtro & " AND (SUBSTRING(DS_CLASSIFICACAO,1,1) IN ('" & Replace(Replace(Ds_Classificacao_Pesquisa_Conta_Contabil_Baixa_CR, "'", "''"), ";", "','") & "'))"
            Case "CP"
              Ds_Filtro = Ds_Filtro & " AND (SUBSTRING(DS_CLASSIFICACAO,1,1) IN ('" & Replace(Replace(Ds_Classificacao_Pesquisa_Conta_Contabil_Baixa_CP, "'", "''"), ";", "','") & "'))"

          End Select

        Case "frm_Plano_Contas_Configuracao_Conta_Cliente"
          Ds_Filtro = Ds_Filtro & " AND (DS_CLASSIFICACAO LIKE '1%')"

        Case "frm_Plano_Contas_Configuracao_Conta_Fornecedor"
          Ds_Filtro = Ds_Filtro & " AND (DS_CLASSIFICACAO LIKE '2%')"

        Case "frmAcertoFinanceiroRecebimentos"
          Ds_Filtro = Ds_Filtro & " AND (SUBSTRING(DS_CLASSIFICACAO,1,1) = '1')"

      End Select

      ' With blank text only the company, caller and active-status rules apply, so every account
      ' they allow is listed.
      If Not Trim(txt_Texto.Text) = "" Then

        Select Case cmb_Campos.SelectedIndex

          Case 0

            ' Long.Parse throws on non-numeric text, which jumps to the Catch block and shows no
            ' results.
            Ds_Filtro = Ds_Filtro &
                        " AND (CD_CONTA =" & Long.Parse(txt_Texto.Text) & ")"

          Case 1

            If cmb_Metodo.SelectedIndex = 0 Then
              Ds_Filtro = Ds_Filtro &
                          " AND (DS_CONTA Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
            Else
              Ds_Filtro = Ds_Filtro &
                          " AND (DS_CONTA Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
            End If

          Case 2

            ' Verifica_CNPJ returning False ends the search before any query runs.
            If Not Verifica_CNPJ() Then
              Exit Sub
            End If

            Ds_Filtro = Ds_Filtro &
                        " AND (NR_CPFCNPJ = '" & Replace(txt_Texto.Text, "'", "''") & "')"

          Case 3

            If cmb_Metodo.SelectedIndex = 0 Then
              Ds_Filtro = Ds_Filtro &
                          " AND (DS_CLASSIFICACAO Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
            Else
              Ds_Filtro = Ds_Filtro &
                          " AND (DS_CLASSIFICACAO Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
            End If

          Case 4

            Ds_Filtro = Ds_Filtro &
                        " AND (CD_CONTA_VINCULADA = " & Long.Parse(txt_Texto.Text) & ")"

        End Select

      End If

      ' Active-only accounts are required unless the caller is frm_Plano_Contas or its name starts
      ' with "frm_Rel".
      If frm_Chamou <> "frm_Plano_Contas" And
      Mid(frm_Chamou, 1, 7) <> "frm_Rel" Then
        Ds_Filtro = Ds_Filtro &
                    " AND (X_ATIVO = 1)"
      End If

      Dim Ds_Codigo_Classificacao_Pai As String = ""
      Dim Cd_Conta_Filtro As String = ""
      Dim Ds_Pais() As String = New String(0) {}
      Dim Cd_Contas() As String = New String(0) {}
      Dim Nr_Total As Long = 0

      If (X_Mostra_Conta_Dependente) And
         (Trim(txt_Texto.Text) <> "") Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas Dependentes."
        Application.DoEvents()

        Dim rs As New ADODB.Recordset
        With rs
          .ActiveConnection = CnBanco
          ' A client-side cursor gives ADO a real RecordCount, which sizes the arrays below.
          .CursorLocation = CursorLocationEnum.adUseClient
          Ds_Comando = "SELECT * FROM DBO.SEL_CONTABIL_PLANO_CONTAS WHERE (" & Ds_Filtro & ") ORDER BY DS_CLASSIFICACAO"

          Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rs, Ds_Comando)
          Ds_Comando = String.Empty

          If .RecordCount > 0 Then

            Nr_Total = .RecordCount
            Dim Nr_Pais As Long = 0
            ' The arrays grow from their single-element start to exactly one slot per matched
            ' account, so Ds_Pais and Cd_Contas share indexes.
            ReDim Ds_Pais(Nr_Total - 1)
            ReDim Cd_Contas(Nr_Total - 1)
            Dim Ds_Filtro_Pais As String = ""

            While Not .EOF

              Ds_Pais(Nr_Pais) = .Fields("DS_CLASSIFICACAO").Value
              Cd_Contas(Nr_Pais) = .Fields("CD_CONTA").Value
              Nr_Pais = Nr_Pais + 1

              .MoveNext()
            End While

            ' Each classification adds every prefix to an OR list: "1.2.03" yields '1', '1.2' and
            ' '1.2.03', so the main query returns the account and all its ancestors.
            For i As Long = 0 To Ds_Pais.Length - 1

              Dim Codigos = Split(Ds_Pais(i), ".")
              For j As Long = 0 To Codigos.Length - 1
                If j = 0 Then
                  Ds_Codigo_Classificacao_Pai = Codigos(j)
                Else
                  Ds_Codigo_Classificacao_Pai = Ds_Codigo_Classificacao_Pai & "." & Codigos(j)
                End If
                Dim Ds_Classificacao_Literal As String = Replace(Ds_Codigo_Classificacao_Pai, "'", "''")
                ' The quoted search skips a prefix already listed by a sibling account; the quotes
                ' stop '1' from matching inside '1.2'.
                If Ds_Filtro_Pais.IndexOf("'" & Ds_Classificacao_Literal & "'") <= 0 Then
                  If Trim(Ds_Filtro_Pais) = "" Then
                    Ds_Filtro_Pais = " AND (DS_CLASSIFICACAO = '" & Ds_Classificacao_Literal & "'"
                  Else
                    Ds_Filtro_Pais = Ds_Filtro_Pais & " OR DS_CLASSIFICACAO = '" & Ds_Classificacao_Literal & "'"
                  End If
                End If
              Next

            Next

            ' The parenthesis opened with the first prefix is closed here, and the filter keeps
            ' only the company rule and the ancestor list.
            Ds_Filtro_Pais = "(CD_CONTA > 0) AND (CD_EMPRESA = " & Codigo_Empresa & ")" & Ds_Filtro_Pais & ")"
            Ds_Filtro = Ds_Filtro_Pais
          End If

          .Close()
        End With
        rs = Nothing
      End If

      ' The X_TIPO = 0 condition is added after the dependent-account rewrite, so it applies in
      ' both modes.
      Select Case frm_Chamou
        Case "frm_Plano_Contas_Gerencial_Debito"
          Ds_Filtro &= " AND X_TIPO = 0 "

        Case "frm_Plano_Contas_Gerencial_Credito"
          Ds_Filtro &= " AND X_TIPO = 0 "

      End Select

      Ds_Filtro = Filtro_Binding_Source_Pesquisa(Ds_Filtro)

      If (X_Mostra_Conta_Dependente) And
         (Trim(txt_Texto.Text) <> "") Then

        If Nr_Total > 0 Then
          Ds_Comando = "SELECT * FROM DBO.SEL_CONTABIL_PLANO_CONTAS WHERE (" & Ds_Filtro & ") ORDER BY DS_CLASSIFICACAO"
        Else
          ' When nothing matched in dependent mode, only rows with CD_CONTA below -1 are requested
          ' instead of an ancestor list.
          Ds_Comando = "SELECT * FROM DBO.SEL_CONTABIL_PLANO_CONTAS WHERE (CD_CONTA < -1) ORDER BY DS_CLASSIFICACAO"
        End If
      Else
        Ds_Comando = "SELECT * FROM DBO.SEL_CONTABIL_PLANO_CONTAS WHERE (" & Ds_Filtro & ") ORDER BY DS_CLASSIFICACAO"
      End If

      st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
      Application.DoEvents()

      Call Loading_Inicia(False)
      Call Set_Data_Pesquisa(Ds_Comando, Ds_Dados, "SEL_CONTABIL_PLANO_CONTAS", 0)

      ' The navigator and the grid share one BindingSource, so moving in either one moves the
      ' other.
      Bs_Pesquisa.DataSource = Ds_Dados
      Bs_Pesquisa.DataMember = Ds_Dados.Tables("SEL_CONTABIL_PLANO_CONTAS").TableName
      Call Ordenar_Dados_Configuracao_Usuario(Bs_Pesquisa)

      Nav_Bar.BindingSource = Bs_Pesquisa
      dgv_Pesquisa.DataSource = Bs_Pesquisa

      If dgv_Pesquisa.RowCount = 0 Then
        MsgBox("Nenhum Registro Localizado." &
               Chr(13) &
               "Verifique seus Critérios de Pesquisa.",
               vbInformation,
               My.Application.Info.Title)
      Else
        Call Loading_Fim(False)
        dgv_Pesquisa.Focus()

        If (X_Mostra_Conta_Dependente) And
           (Trim(txt_Texto.Text) <> "") Then
          st_Pesquisa.Text = "Aguarde... Validando Contas Dependentes."
          Application.DoEvents()

          ' Binding is suspended on the grid's CurrencyManager before the filter is rebuilt in the
          ' loop below.
          Dim bmPesquisa As CurrencyManager = BindingContext(dgv_Pesquisa.DataSource)
          bmPesquisa.EndCurrentEdit()
          bmPesquisa.ResumeBinding()
          bmPesquisa.SuspendBinding()

          For i As Integer = 0 To Ds_Pais.Length - 1
            Ds_Codigo_Classificacao_Pai = Ds_Pais(i)
            Cd_Conta_Filtro = Cd_Contas(i)

            ' Bs_Pesquisa is created for each search, so its filter starts empty; with matches 10
            ' and 25 it ends as "CD_CONTA = 10 OR CD_CONTA = 25 OR X_TIPO_CONTA = 'S'".
            If Trim(Bs_Pesquisa.Filter) = "" Then
              Bs_Pesquisa.Filter = "CD_CONTA = " & Cd_Conta_Filtro
            Else
              Bs_Pesquisa.Filter = Bs_Pesquisa.Filter & " OR CD_CONTA = " & Cd_Conta_Filtro
            End If

            If i = Ds_Pais.Length - 1 Then
              Bs_Pesquisa.Filter = Bs_Pesquisa.Filter & " OR X_TIPO_CONTA = 'S'"
            End If
          Next
        End If

        ' Rows of type 'S' get the ButtonFace background, both among the filtered rows and in a
        ' normal search.
        For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
          If dgv_Pesquisa.Rows(i).Cells("X_TIPO_CONTA").Value = "S" Then
            dgv_Pesquisa.Rows(i).DefaultCellStyle.BackColor = SystemColors.ButtonFace
          End If
        Next
      End If

      ' Loading_Fim runs here too, so the empty-result path also ends the loading state.
      Call Loading_Fim(False)
      Ds_Filtro = String.Empty
      Ds_Comando = String.Empty

      st_Pesquisa.Text = "Pronto."

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                       Me.Name, Nothing)
    End Try

  End Sub

  ''' <summary>
  ''' For the three frm_Rel_Contabil callers, writes the selected CD_CONTA values joined by ';' into
  ''' the matching text box; every caller ends with this form closed.
  ''' </summary>
  Private Sub Multi_Selecao()
    Try
      Dim i As Integer = 0

      ' An empty grid returns at once and leaves the form open.
      If dgv_Pesquisa.RowCount <= 0 Then
        Exit Sub

      End If

      st_Pesquisa.Text = "Aguarde... Selecionando Dados."

      Select Case frm_Chamou
        Case "frm_Rel_Contabil"
          frm_Rel_Contabil.txt_Conta_Contabil.Text = ""

          For i = 0 To dgv_Pesquisa.RowCount - 1
            If dgv_Pesquisa.Rows(i).Selected = True Then
              frm_Rel_Contabil.txt_Conta_Contabil.Text = frm_Rel_Contabil.txt_Conta_Contabil.Text & dgv_Pesquisa.Rows(i).Cells("CD_CONTA").Value & ";"
              ' The label is set inside the loop, so it reads "SELEÇÃO MULTIPLA" once at least one
              ' row is selected.
              frm_Rel_Contabil.lbl_Conta_Contabil.Text = "SELEÇÃO MULTIPLA"
            End If
          Next

          ' The text is built as "10;25;" and the last character is cut, leaving "10;25".
          frm_Rel_Contabil.txt_Conta_Contabil.Text = Mid(frm_Rel_Contabil.txt_Conta_Contabil.Text, 1, Len(frm_Rel_Contabil.txt_Conta_Contabil.Text) - 1)
          Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
          ' Clearing the error icon and sending TAB moves focus on from the field that was just
          ' filled.
          SendKeys.Send("{TAB}")

        Case "frm_Rel_Contabil_Credito"
          frm_Rel_Contabil.txt_Conta_Credito.Text = ""

          For i = 0 To dgv_Pesquisa.RowCount - 1
            If dgv_Pesquisa.Rows(i).Selected = True Then
              frm_Rel_Contabil.txt_Conta_Credito.Text = frm_Rel_Contabil.txt_Conta_Credito.Text & dgv_Pesquisa.Rows(i).Cells("CD_CONTA").Value & ";"
              frm_Rel_Contabil.lbl_Conta_Credito.Text = "SELEÇÃO MULTIPLA"
            End If
          Next

          frm_Rel_Contabil.txt_Conta_Credito.Text = Mid(frm_Rel_Contabil.txt_Conta_Credito.Text, 1, Len(frm_Rel_Contabil.txt_Conta_Credito.Text) - 1)
          Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
          SendKeys.Send("{TAB}")

        Case "frm_Rel_Contabil_Debito"
          frm_Rel_Contabil.txt_Conta_Debito.Text = ""

          For i = 0 To dgv_Pesquisa.RowCount - 1
            If dgv_Pesquisa.Rows(i).Selected = True Then
              frm_Rel_Contabil.txt_Conta_Debito.Text = frm_Rel_Contabil.txt_Conta_Debito.Text & dgv_Pesquisa.Rows(i).Cells("CD_CONTA").Value & ";"
              frm_Rel_Contabil.lbl_Conta_Debito.Text = "SELEÇÃO MULTIPLA"
            End If
          Next

          frm_Rel_Contabil.txt_Conta_Debito.Text = Mid(frm_Rel_Contabil.txt_Conta_Debito.Text, 1, Len(frm_Rel_Contabil.txt_Conta_Debito.Text) - 1)
          Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
          SendKeys.Send("{TAB}")

      End Select

      ' The form closes for every caller, including callers with no case above, which get no
      ' values written.
      Me.Close()

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbCrLf & _
                          "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                       Me.Name, Nothing)
    End Try

  End Sub

End Class
