' Lets a user type or pick a SQL query, run it on the shared connection, show the result in a grid
' paged by a navigation bar, and save that grid as a fixed-width text file. The toolbar buttons
' don't act directly: they send, via SendKeys, the key names looked up for Cd_Sair, Cd_Ajuda or
' Cd_Imprimir. The form's KeyDown handler then turns the exit key into Close and the print key
' into Executar_Script. Each run builds a fresh DataSet and BindingSource shared by Nav_Bar and
' dgv_Pesquisa, and Exporta_Script_TXT reads whatever that grid holds at the time.
Imports ADODB
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.IO
Public Class frm_Consulta_SQL

  ''' <summary>
  ''' Gets the shared connection and a client-side batch cursor on load, and is closed and released
  ''' when the form closes.
  ''' </summary>
  Dim TbSQL As New ADODB.Recordset
  ''' <summary>
  ''' Passed with the form to Get_Permissao_Usuario on load; closed and released when the form
  ''' closes.
  ''' </summary>
  Dim TbPermissoes As New ADODB.Recordset

  ''' <summary>
  ''' Icons are picked by fixed position in frm_Principal.img_Menus, so reordering that list changes
  ''' which picture each button shows.
  ''' </summary>
  Private Sub Carrega_Imagens()
    Try
      Nav_Bar.ImageList = frm_Principal.img_Menus
      btn_Executar_SQL.Image = frm_Principal.img_Menus.Images(20)
      btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
      btn_Sair.Image = frm_Principal.img_Menus.Images(9)
      btn_Exporta_Consulta_txt.Image = frm_Principal.img_Menus.Images(148)
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub frm_Consulta_SQL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    Try
      ' State 1 is ADO's open state; only an open recordset is closed, because ADO raises an error
      ' when Close is called on one that is already closed.
      If TbSQL.State = 1 Then TbSQL.Close()
      TbSQL = Nothing
      If TbPermissoes.State = 1 Then TbPermissoes.Close()
      TbPermissoes = Nothing
      Libera_Form(Me)
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub frm_Consulta_SQL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try
      ' Comparing e.Shift to 0 means only the plain key matches, so Shift plus the same key does
      ' nothing here.
      If e.KeyCode = Cd_Sair And e.Shift = 0 Then
        e.Handled = False
        Me.Close()
      ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
        e.Handled = False
        Call Executar_Script()
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub frm_Consulta_SQL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
    Try
      Call Enter_Tab(Me, e)
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub frm_Consulta_SQL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      ' Permissions are fetched first, before images, tooltips and saved form settings are
      ' applied.
      Call Get_Permissao_Usuario(TbPermissoes, Me)
      Call Carrega_Imagens()
      Call Dicas_BarraMenu(Me, Nav_Bar)
      Call Carrega_Configuracoes_Formulario(Me)
      Call Cria_TxtFoco(Me)
      TbSQL.ActiveConnection = CnBanco
      TbSQL.CursorLocation = CursorLocationEnum.adUseClientBatch
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txt_Script_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Script.GotFocus
    Call ComFocus(Me, txt_Script, "Script SQL a Executar.", 0)
  End Sub

  Private Sub txt_Script_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Script.KeyPress

  End Sub

  Private Sub txt_Script_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Script.LostFocus
    Call SemFocus(Me, txt_Script, 1)
  End Sub

  Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
    Try
      ' The help key name is sent to the form, but this form's KeyDown handles only the exit and
      ' print keys.
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Public Sub Exporta_Script_TXT()
    Try
      Dim Registro As String = String.Empty
      Dim SaidaStr As String = String.Empty
      Dim Lin As Integer = 0
      Dim Col As Integer = 0
      Dim ConteudoTexto As String = ""

      ' With an empty grid the method returns before the save dialog opens, so no file is created.
      If dgv_Pesquisa.RowCount < 1 Then Exit Sub

      ' The upper bound is ColumnCount, so the array has one slot more than there are columns; the
      ' last slot is never read.
      Dim TamanhoDaColuna(dgv_Pesquisa.ColumnCount) As Integer

      Dim SaveDialog As New SaveFileDialog
      SaveDialog.Filter = "Arquivos Texto (*.txt)|*.txt"
      SaveDialog.InitialDirectory = Application.StartupPath
      ' Colons from the server date/time are replaced because Windows file names can't contain
      ' ':'.
      SaveDialog.FileName = "Consulta_Sql " & Replace(Busca_DataHora_Servidor(2), ":", "_")
      If DialogResult.Cancel = SaveDialog.ShowDialog Then Exit Sub

      Dim ArquivoStr As StreamWriter = File.CreateText(SaveDialog.FileName)

      Call Loading_Inicia(False)

      'Processo que calcula o tamanho máximo de cada coluna
      For Col = 0 To dgv_Pesquisa.ColumnCount - 1
        ' Widths start at the header length, so the Mid call on the header below never cuts
        ' anything off.
        TamanhoDaColuna(Col) = Len(dgv_Pesquisa.Columns(Col).HeaderText.ToString)
      Next
      For Col = 0 To dgv_Pesquisa.ColumnCount - 1
        For Lin = 0 To dgv_Pesquisa.RowCount - 1
          If Not IsDBNull(dgv_Pesquisa.Rows(Lin).Cells(Col).Value) And Not IsNothing(dgv_Pesquisa.Rows(Lin).Cells(Col).Value) Then
            If dgv_Pesquisa.Rows(Lin).Cells(Col).Value.ToString <> "" Then
              ' Each CR+LF becomes '*' so a multi-line cell stays on one output line; the width is
              ' measured on this replaced text so it matches what the detail loop writes.
              ConteudoTexto = Replace(dgv_Pesquisa.Rows(Lin).Cells(Col).Value.ToString, vbNewLine, "*")
              If Len(ConteudoTexto) > TamanhoDaColuna(Col) Then TamanhoDaColuna(Col) = Len(ConteudoTexto)
            End If
          End If
        Next
      Next

      'Monta cabeçalho do arquivo
      For Col = 0 To dgv_Pesquisa.ColumnCount - 1
        SaidaStr = SaidaStr & Mid(UCase(dgv_Pesquisa.Columns(Col).HeaderText.ToString), 1, TamanhoDaColuna(Col))
        ' Pads the header to the column width; e.g. header "NOME" (4) with longest value "Roberto"
        ' (7) gives "NOME" plus 3 spaces, then '|'.
        For i As Integer = Len(dgv_Pesquisa.Columns(Col).HeaderText.ToString) To TamanhoDaColuna(Col) - 1
          SaidaStr = SaidaStr & Space(1)
        Next
        SaidaStr = SaidaStr & "|"
      Next
      ArquivoStr.WriteLine(SaidaStr)
      SaidaStr = ""

      'Monta detalhe do arquivo
      For Lin = 0 To dgv_Pesquisa.RowCount - 1
        For Col = 0 To dgv_Pesquisa.ColumnCount - 1
          If Not IsDBNull(dgv_Pesquisa.Rows(Lin).Cells(Col).Value) And Not IsNothing(dgv_Pesquisa.Rows(Lin).Cells(Col).Value) Then
            If dgv_Pesquisa.Rows(Lin).Cells(Col).Value.ToString <> "" Then
              SaidaStr = SaidaStr & Replace(dgv_Pesquisa.Rows(Lin).Cells(Col).Value.ToString, vbNewLine, "*")
              ' Same padding as the header: "Ana" in a width-7 column gets 4 spaces, so every '|'
              ' lines up across rows.
              For i As Integer = Len(Replace(dgv_Pesquisa.Rows(Lin).Cells(Col).Value.ToString, vbNewLine, "*")) To TamanhoDaColuna(Col) - 1
                SaidaStr = SaidaStr & Space(1)
              Next
            Else
              ' An empty-string value is written as a blank field of full width.
              SaidaStr = SaidaStr & Space(TamanhoDaColuna(Col))
            End If
          Else
            ' DBNull and Nothing values are also written as a blank field, keeping the row
            ' aligned.
            SaidaStr = SaidaStr & Space(TamanhoDaColuna(Col))
          End If
          SaidaStr = SaidaStr & "|"
        Next
        ArquivoStr.WriteLine(SaidaStr)
        SaidaStr = ""
      Next
      ArquivoStr.Close()

      Loading_Fim(False)

      MsgBox("Arquivo Gerado com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

    Catch ex As Exception
      Loading_Fim(False)
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Public Sub Executar_Script()
    Try
      ' DefaultButton2 makes No the default, so pressing Enter on the prompt doesn't run the
      ' script.
      If MsgBox("Confirma Executar Script SQL?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
        Exit Sub
      Else
        frm_Principal.st_Status.Text = "Aguarde... Executando Script."
        ' DoEvents lets the status bar repaint with the waiting text before the query blocks the
        ' UI thread.
        System.Windows.Forms.Application.DoEvents()
      End If

      Dim Script As String
      Dim Dt As New DataSet
      Dim BindSrc As New BindingSource
      Script = txt_Script.Text

      Call Loading_Inicia(False)
      Dim Exec_Script As String = String.Empty

      ' The script text is recorded before it runs, so a script that then fails is still logged.
      Call Gravar_Historico_Erros("COMANDO EXECUTADO NA CONSULTA DE SCRIPT [" & Script & "]", Me.Name)

      Call Set_Data_Pesquisa(Script, Dt, "TBL_CONSULTA", 0)
      BindSrc.DataSource = Dt
      ' DataMember is the first table's name, so only the first result set is shown; Dt.Tables(0)
      ' needs at least one table in the DataSet.
      BindSrc.DataMember = Dt.Tables(0).TableName
      ' Nav_Bar and the grid share one BindingSource, so moving with the navigator moves the
      ' grid's current row.
      Nav_Bar.BindingSource = BindSrc
      dgv_Pesquisa.DataSource = BindSrc

      ' An empty result shows a message; otherwise focus goes to the grid.
      If dgv_Pesquisa.RowCount = 0 Then
        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
      Else
        dgv_Pesquisa.Focus()
      End If

      Call Loading_Fim(False)
      Script = String.Empty
      frm_Principal.st_Status.Text = "Pronto."
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Executar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Executar_SQL.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub cmb_SQL_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_SQL.SelectedIndexChanged
    ' Choosing an item only fills txt_Script with a canned query; nothing runs until the user
    ' confirms. Text that matches no case leaves the script unchanged.
    Select Case cmb_SQL.Text
      Case "Listar Usuários Logados"
        ' The database filter is the connection's DefaultDatabase, so the session list follows
        ' whichever database the app is connected to.
        txt_Script.Text = "SELECT ISNULL(COUNT(DISTINCT HOSTPROCESS),0) AS SESSOES, HOSTNAME, PROGRAM_NAME " & _
                          "FROM MASTER.DBO.SYSPROCESSES P JOIN MASTER.DBO.SYSDATABASES  D ON P.DBID = D.DBID WHERE D.NAME = '" & CnBanco.DefaultDatabase & "' " & _
                          "GROUP BY HOSTNAME, PROGRAM_NAME ORDER BY HOSTNAME, PROGRAM_NAME"
      Case "Listar Clientes"
        txt_Script.Text = "SELECT * FROM DBO.TBL_ENTIDADES WHERE X_CLIENTE  = 1"
      Case "Listar Fornecedores"
        txt_Script.Text = "SELECT * FROM DBO.TBL_ENTIDADES WHERE X_FORNECEDOR  = 1"
      Case "Listar Transportadores"
        txt_Script.Text = "SELECT * FROM DBO.TBL_ENTIDADES WHERE X_TRANSPORTADOR = 1"
      Case "Listar Vendedores"
        txt_Script.Text = "SELECT * FROM DBO.TBL_ENTIDADES WHERE X_VENDEDOR = 1"
      Case "Listar Funcionários"
        txt_Script.Text = "SELECT * FROM DBO.TBL_ENTIDADES WHERE X_FUNCIONARIO = 1"
      Case "Listar Produtos"
        txt_Script.Text = "SELECT * FROM DBO.TBL_MATERIAIS WHERE X_SERVICO = 0"
      Case "Listar Serviços"
        txt_Script.Text = "SELECT * FROM DBO.TBL_MATERIAIS WHERE X_SERVICO = 1"
      Case "Listar Títulos a Receber sem Parcelas"
        txt_Script.Text = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_LANCAMENTO NOT IN" &
                          "(SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS)"
      Case "Listar Parcelas sem Títulos a Receber"
        txt_Script.Text = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO NOT IN" &
                          "(SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER)"

      Case "Listar Estações de Trabalho x Aplicações Abertas"
        txt_Script.Text = "SELECT RTRIM(PROGRAM_NAME) AS APLICACAO, RTRIM(HOSTNAME) AS MAQUINA, ISNULL(COUNT(DISTINCT HOSTPROCESS),0) AS TOTAL " + _
                          "FROM MASTER.DBO.SYSPROCESSES P JOIN MASTER.DBO.SYSDATABASES  D ON P.DBID = D.DBID WHERE D.NAME = 'NGESTAO' " +
                          "AND (PROGRAM_NAME <> '' AND PROGRAM_NAME <> 'nServerApp' AND NOT PROGRAM_NAME  LIKE '%MICROSOFT%') GROUP BY PROGRAM_NAME, HOSTNAME  ORDER BY PROGRAM_NAME"
      Case "Listar Espaço Físico Tabelas BD"
        ' DPAGES counts 8 KB pages, so dividing by 128 gives whole megabytes; INDID 0 or 1 picks
        ' the one heap or clustered-index row per table.
        txt_Script.Text = "SELECT OBJECT_NAME(ID) AS TABELA, ROWCNT AS NUMEROREGISTRO, DPAGES/128 AS TAMANHOMB FROM SYSINDEXES WHERE " +
                          "INDID IN (1,0) AND OBJECTPROPERTY(ID,'ISUSERTABLE') = 1  " + _
                          "AND OBJECT_NAME(ID) NOT LIKE 'TMP_%' ORDER BY [TAMANHOMB] DESC"
    End Select
  End Sub

  Private Sub btn_Exporta_Consulta_txt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Exporta_Consulta_txt.Click
    ' Exports the grid's current contents, i.e. the result of the last run.
    Call Exporta_Script_TXT()
  End Sub

End Class
