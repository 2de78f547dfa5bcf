' Lists the notes read from NF-e XML files in dgv_Pesquisa and the stored import items of the
' selected note in dgv_Produtos, and registers a note's emitter as a supplier entity. Carrega_Grid
' binds the shared Nota list. Carrega_Grid_Itens then queries DBO.TMP_NFE_IMPORTAR_ITENS for the
' current user, narrowed to the NR_CHAVE_NFE cell of the notes grid's current row, and turns the
' recordset into a DataTable through Tabela_Importacao. Gravar_Fornecedor looks up the emitter's
' city by its municipality code and its entity by the masked CNPJ or CPF, then updates or inserts
' in TBL_ENTIDADES and hands the code back through its ByRef argument. Each routine reports its
' errors through Trata_Erros with the method's name instead of throwing them.
Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With Habilitar, a click on a combo cell of the notes grid opens its list at once; without
    ''' it, any edit left open on the grid is closed.
    ''' </summary>
    Private Sub Habilitar_DropDownCombo_DataGridView(ByVal e As DataGridViewCellEventArgs, ByVal Habilitar As Boolean)
        Try
            If Habilitar Then
                ' BeginEdit acts on the current cell, so the clicked cell is made current first; a
                ' header click (row index -1) throws here and is reported by the Catch.
                dgv_Pesquisa.CurrentCell = dgv_Pesquisa.Rows(e.RowIndex).Cells(e.ColumnIndex)
                dgv_Pesquisa.BeginEdit(True)
                ' EditingControl is Nothing when no edit started or when the cell is not a combo,
                ' and TryCast then leaves Combo as Nothing, so only combo cells drop down.
                Dim Combo = TryCast(dgv_Pesquisa.EditingControl, DataGridViewComboBoxEditingControl)
                If Combo IsNot Nothing Then Combo.DroppedDown = True
            ElseIf dgv_Pesquisa.IsCurrentCellInEditMode Then
                dgv_Pesquisa.EndEdit()
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Centro_Custo_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo.Click
        Try
            ' The form's name is stored in the shared variable before the search form is shown.
            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The notes read from the XML files (Nota) in the notes grid, whose columns are bound to the
    ''' notes' properties (number, emitter, key, destination, import mark...).
    ''' </summary>
    Private Sub Carrega_Grid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            ' The designer's columns take their values through their DataPropertyName; without
            ' this flag the grid would add a column for every property of the note objects.
            dgv_Pesquisa.AutoGenerateColumns = False
            ' Importar_XML clears and refills the same Nota list, so the source is reset first to
            ' make the binding source rebind to the new contents.
            Bs_Pesquisa.DataSource = Nothing
            Bs_Pesquisa.DataSource = Nota
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            ' An empty list, e.g. a folder with no XML files, only shows the message; the grid
            ' stays bound and empty.
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The items of the note selected in the notes grid (all of this user's items when none is
    ''' selected), in item order.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            ' ROW_NUMBER numbers the items 1, 2, 3... in CD_ITEM order, and the key is exposed a
            ' second time under the NR_CHAVE_NFE_ITEM name.
            Dim Sql As String = "SELECT ROW_NUMBER() OVER(ORDER BY CD_ITEM ASC) AS CD_CONTADOR_PRODUTOS, *, NR_CHAVE_NFE AS NR_CHAVE_NFE_ITEM FROM DBO.TMP_NFE_IMPORTAR_ITENS WHERE CD_USUARIO = ?"
            ' The ? markers are filled by position, so the user code must stay first and the key,
            ' when added, second.
            Dim Valores As New List(Of Object) From {Variaveis.Codigo_Usuario}
            ' No current row, or a null key cell (Convert.ToString gives ""), leaves the filter
            ' off and lists every item of the user.
            Dim Chave As String = If(dgv_Pesquisa.CurrentRow Is Nothing, "", Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("NR_CHAVE_NFE").Value))
            If Not String.IsNullOrEmpty(Chave) Then
                Sql &= " AND NR_CHAVE_NFE = ?"
                Valores.Add(Chave)
            End If

            Dim Itens As DataTable = Tabela_Importacao(Executar_Consulta(Sql & " ORDER BY CD_ITEM", Valores.ToArray()))
            Itens.TableName = "TMP_NFE_IMPORTAR_ITENS"
            ' The dataset keeps only this table; adding a second table named
            ' TMP_NFE_IMPORTAR_ITENS without clearing would throw a duplicate-name error.
            Ds_Pesquisa_Item.Tables.Clear()
            Ds_Pesquisa_Item.Tables.Add(Itens)

            dgv_Produtos.AutoGenerateColumns = False
            Bs_Pesquisa_Item.DataSource = Ds_Pesquisa_Item
            ' DataMember is set after DataSource, because the member name is looked up in the
            ' dataset just assigned.
            Bs_Pesquisa_Item.DataMember = Itens.TableName
            dgv_Produtos.DataSource = Bs_Pesquisa_Item

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>The rows of a recordset as a table whose cells keep the values' own types.</summary>
    Private Shared Function Tabela_Importacao(ByVal Rs As ADODB.Recordset) As DataTable
        Dim Tabela As New DataTable
        ' Columns are typed Object, so a number stays a number and a date stays a date instead of
        ' being converted to one column type.
        For i As Integer = 0 To Rs.Fields.Count - 1
            Tabela.Columns.Add(Rs.Fields(i).Name, GetType(Object))
        Next
        Do While Not Rs.EOF
            Dim Registro = Tabela.NewRow()
            For i As Integer = 0 To Rs.Fields.Count - 1
                Registro(i) = Rs.Fields(i).Value
            Next
            Tabela.Rows.Add(Registro)
            Rs.MoveNext()
        Loop
        ' The recordset is closed here, so callers must not read it again; one with no rows yields
        ' a table with columns only.
        Rs.Close()
        Return Tabela
    End Function

    ''' <summary>
    ''' The emitter of the note as a supplier entity: an entity with its CNPJ/CPF is marked as
    ''' supplier, otherwise one is registered from the note's emitter data (with its accounting
    ''' account when the company creates them). Cod_Fornecedor receives its code; False when the
    ''' emitter's city is not in the system or on an error.
    ''' </summary>
    Private Function Gravar_Fornecedor(ByRef Cod_Fornecedor As String, ByVal Fornecedor As _Importar_NFe.nEmitente) As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Cidade."
            Application.DoEvents()

            ' Val reads the leading digits of cMun; an empty or non-numeric code becomes 0.
            Dim Cidade As ADODB.Recordset = Executar_Consulta("SELECT CD_CIDADE FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_RAIS = ?", CLng(Val(Fornecedor.cMun)))
            Dim Cod_Cidade As Object = If(Cidade.EOF, Nothing, Cidade.Fields("CD_CIDADE").Value)
            Cidade.Close()

            ' A null database value is not Nothing, but IsNumeric rejects it, so a city row with
            ' no code also stops the registration.
            If Cod_Cidade Is Nothing OrElse Not IsNumeric(Cod_Cidade) Then
                MsgBox("Cidade do Fornecedor não Localizada no Banco de Dados do Sistema!" & vbNewLine &
                       "Impossível Cadastrar o Fornecedor.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If

            Dim CNPJ As String = If(String.IsNullOrWhiteSpace(Fornecedor.CNPJ), Fornecedor.CPF, Fornecedor.CNPJ)
            ' Fourteen characters take the CNPJ mask, e.g. 11222333000144 becomes
            ' 11.222.333/0001-44; any other length takes the CPF mask.
            Dim Mascara As New System.ComponentModel.MaskedTextProvider(If(Len(CNPJ) = 14, "AA\.AAA\.AAA\/AAAA\-AA", "999\.999\.999\-99"))
            Mascara.Set(CNPJ)
            CNPJ = Mascara.ToString

            ' A non-numeric street number such as S/N is stored as 0.
            Dim Numero As String = If(IsNumeric(Fornecedor.nro), Fornecedor.nro, "0")

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Fornecedor Existe."
            Application.DoEvents()

            ' The search uses the masked text, so an entity is only found when its stored number
            ' has the same punctuation.
            Dim Entidade As ADODB.Recordset = Executar_Consulta("SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE NR_CPFCNPJ = ?", CNPJ)
            Cod_Fornecedor = If(Entidade.EOF, "", CStr(Entidade.Fields("CD_ENTIDADE").Value))
            Entidade.Close()

            ' With no row Cod_Fornecedor is "", which IsNumeric rejects, so the insert branch
            ' runs.
            If IsNumeric(Cod_Fornecedor) Then
                frm_Principal.st_Status.Text = "Aguarde... Classificando Entidade como Fornecedor."
                Application.DoEvents()

                Executar_Consulta("UPDATE DBO.TBL_ENTIDADES SET X_FORNECEDOR = 1 WHERE NR_CPFCNPJ = ?", CNPJ)
            Else
                frm_Principal.st_Status.Text = "Aguarde... Salvando Dados Fornecedor."
                Application.DoEvents()

                Dim Cadastro As New ADODB.Recordset
                Cadastro.ActiveConnection = ConexaoBd.CnBanco
                Cadastro.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The filter CD_ENTIDADE = 0 opens an updatable recordset that serves only as the
                ' target for AddNew.
                Cadastro.Open("SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Cadastro.AddNew()
                Cadastro.Fields("NR_IE").Value = Fornecedor.IE
                Cadastro.Fields("NR_CPFCNPJ").Value = CNPJ
                Cadastro.Fields("DS_ENTIDADE").Value = Fornecedor.xNome
                Cadastro.Fields("DS_FANTASIA").Value = Fornecedor.xNome
                Cadastro.Fields("NR_CEP").Value = Fornecedor.CEP
                Cadastro.Fields("CD_CIDADE").Value = Cod_Cidade
                Cadastro.Fields("DS_ENDERECO").Value = Fornecedor.xLgr
                Cadastro.Fields("NR_NUMERO").Value = Numero
                Cadastro.Fields("DS_BAIRRO").Value = Fornecedor.xBairro
                Cadastro.Fields("CD_FILIAL").Value = Codigo_Filial
                Cadastro.Fields("CD_USUARIO").Value = Codigo_Usuario
                Cadastro.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                Cadastro.Fields("X_FORNECEDOR").Value = 1
                Cadastro.Update()
                ' The new entity's code is read back from the row after Update and returned to the
                ' caller.
                Cod_Fornecedor = CStr(Cadastro.Fields("CD_ENTIDADE").Value)
                Cadastro.Close()

                If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then
                    Gera_Conta_CTB_Fornecedor(CNPJ, Fornecedor.xNome, False, Cod_Fornecedor, Codigo_Empresa, "", False)
                End If
            End If

            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' False covers both a missing city and any failure, so callers cannot tell the two
            ' apart.
            Return False
        End Try
    End Function

End Class
