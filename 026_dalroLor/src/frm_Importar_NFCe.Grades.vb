Imports ADODB
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Importar_NFCe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The NFC-e read into TMP_NFCE_IMPORTAR for this user, in the notes grid; the rows are then
    ''' marked by AtualizarGridNfce (already entered, already imported).
    ''' </summary>
    Private Sub CarregarGrid()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando NFC-e."
            Application.DoEvents()

            dgvNfce.AutoGenerateColumns = False
            dgvNfce.DataSource = Tabela_Importacao(Executar_Consulta("SELECT * FROM DBO.TMP_NFCE_IMPORTAR WHERE CD_USUARIO = ? ORDER BY DT_EMISSAO, NR_DOCUMENTO", Variaveis.Codigo_Usuario))

            AtualizarGridNfce()
            CarregarGridItens()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>The items of the NFC-e selected in the notes grid, from TMP_NFCE_IMPORTAR_ITENS.</summary>
    Private Sub CarregarGridItens()
        Try
            dgvProdutosNfce.AutoGenerateColumns = False

            If dgvNfce.CurrentRow Is Nothing Then
                dgvProdutosNfce.DataSource = Nothing
                Exit Sub
            End If

            Dim chaveNfce As String = Convert.ToString(dgvNfce.CurrentRow.Cells("NR_CHAVE_NFCE").Value)
            dgvProdutosNfce.DataSource = Tabela_Importacao(Executar_Consulta("SELECT * FROM DBO.TMP_NFCE_IMPORTAR_ITENS WHERE CD_USUARIO = ? AND NR_CHAVE_NFCE = ? ORDER BY CD_ITEM",
                                                                             Variaveis.Codigo_Usuario, chaveNfce))
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The rows of a recordset as a table whose cells keep the values' own types (check boxes,
    ''' dates and values keep their formats).
    ''' </summary>
    Private Shared Function Tabela_Importacao(ByVal Rs As ADODB.Recordset) As DataTable
        Dim Tabela As New DataTable
        For i As Integer = 0 To Rs.Fields.Count - 1
            Tabela.Columns.Add(Rs.Fields(i).Name, GetType(Object))
        Next
        Do While Not Rs.EOF
            Dim Linha = Tabela.NewRow()
            For i As Integer = 0 To Rs.Fields.Count - 1
                Linha(i) = Rs.Fields(i).Value
            Next
            Tabela.Rows.Add(Linha)
            Rs.MoveNext()
        Loop
        Rs.Close()
        Return Tabela
    End Function

    ''' <summary>The emitter of the NFC-e as the data the simplified supplier registration takes.</summary>
    Private Function MapearNfceParaDadosFornecedor(nfce As nNFCe) As DadosFornecedorSimplificado
        Dim emitente = nfce.Emitente

        Return New DadosFornecedorSimplificado With {
            .Nome = emitente.xNome,
            .CnpjCpf = If(String.IsNullOrWhiteSpace(emitente.CNPJ), emitente.CPF, emitente.CNPJ),
            .Endereco = emitente.xLgr,
            .EnderecoNumero = emitente.nro,
            .Complemento = emitente.xCpl,
            .Bairro = emitente.xBairro,
            .Cep = emitente.CEP,
            .Email = emitente.email
        }
    End Function

End Class
