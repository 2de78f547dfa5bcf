' Imports a Banco do Nordeste CNAB400 return file for the convênio typed on the form, turning each
' detail line into a row of the per-user temporary table TMP_FINANCEIRO_BOLETOS_RETORNO. The
' method first checks the convênio field, then confirms that the first line is a 400-character
' header whose bank code matches the convênio's NR_BANCO, and then clears the user's earlier
' temporary rows. Each detail line is cut into fixed 1-based positions with Mid and matched to a
' receivable parcel, either by lançamento and parcela or by nosso número. It is then inserted with
' the file's amounts and dates. The grid is reloaded only after the whole file has been read.
Imports Mivorio.Empresarial.ConexaoBd
Imports dalroLor.Variaveis
Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ds_Arquivo is the path of the return file; once the reader is opened, it is closed on each
    ''' later exit, by hand before the Try and in Finally after it.
    ''' </summary>
    Public Sub Ler_Retorno_Banco_Do_Nordeste(ByVal Ds_Arquivo As String)

        Dim objReadFile As System.IO.StreamReader
        Dim Ds_Conteudo_Arquivo As String
        Dim Nr_Banco_Conta As String

        Dim CD_LANCAMENTO As Long
        Dim CD_PARCELA As Long
        Dim CD_NOTA_FATURAMENTO As Long
        Dim CD_CLIENTE As Long
        Dim CD_CONVENIO As Long
        Dim Ds_Data_Vencimento As String
        Dim Ds_Data_Credito As String

        Dim CodigoRetornoBanco As String

        Dim Cd_Titulo As Long
        Dim NR_NOSSO_NUMERO As String
        Dim DS_IDENTIFICACAO_OCORRENCIA As String

        Dim VL_TARIFA_DESCONTA As Double
        Dim VL_DESPESAS_BANCARIA As Double
        Dim VL_PARCELA_ORIGINAL As Double
        Dim VL_JUROS_MULTA As Double
        Dim VL_TITULO As Double
        Dim VL_SALDO As Double
        Dim VL_DESCONTO As Double
        Dim VL_PAGO As Double
        Dim X_BOLETO_AGRUPADO As Boolean

        Dim Cd_Convenio_Lay_Out As String
        Dim cBoletos As jalneMex.Boleto
        Dim NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO As Long
        Dim X_GERANOSSONUMERO As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Verificando Filtros."
        Application.DoEvents()

        ' The convênio text is spliced straight into the later SQL, so a non-numeric value is
        ' flagged on the error provider and the check below stops the import.
        If Not (IsNumeric(txt_Convenio.Text)) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "O Código do Convênio é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

        ' When Verifica_ErrorProvider returns True, the import stops here, before the file is ever
        ' opened.
        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
        End If

        objReadFile = System.IO.File.OpenText(Ds_Arquivo)
        Ds_Conteudo_Arquivo = objReadFile.ReadLine

        ' Only the first line is measured: an empty file, or a header of any length other than
        ' 400, is refused as not CNAB400.
        If Ds_Conteudo_Arquivo Is Nothing OrElse Ds_Conteudo_Arquivo.Length <> 400 Then
            MsgBox(String.Format("Layout do Convênio deve ser de CNAB400!{0}Entre em Contato com sua Agência Bancária e Solicite Alteração do Convênio.{1}Não foi Possível Importar o Arquivo Retorno.", vbNewLine, vbNewLine), _
                   MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            objReadFile.Close()
            objReadFile = Nothing
            txt_Convenio.Focus()
            Exit Sub
        End If

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configurações do Convênio para Arquivo Retorno."
        Application.DoEvents()

        ' Nothing is passed as the fallback, and Nothing equals "" in a VB string comparison, so a
        ' convênio with no NR_BANCO value also stops here.
        Nr_Banco_Conta = Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT NR_BANCO FROM SEL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {0}", txt_Convenio.Text), Nothing, False)
        If Nr_Banco_Conta = "" Then

            MsgBox("O Codigo Bacen do Convênio não está configurado! Entre no Cadastro da Conta Corrente e Informe o Bacen.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            objReadFile.Close()
            objReadFile = Nothing
            txt_Convenio.Focus()
            Exit Sub

        End If

        ' The header must begin with "02". Positions 77-79 hold the bank code compared with
        ' NR_BANCO, and 80-94 hold the bank name shown when they differ. After the check the next
        ' line is read, so the loop starts just past the header.
        If Mid(Ds_Conteudo_Arquivo, 1, 2) = "02" Then

            If Mid(Ds_Conteudo_Arquivo, 77, 3) <> Nr_Banco_Conta Then

                Dim BANCO_RETORNO = Mid(Ds_Conteudo_Arquivo, 80, 15).Trim
                MsgBox(String.Format("O Arquivo de Retorno não Pertence ao Banco Configurado no Convênio.{0}{1}Banco do Arquivo Retorno: {2}", vbNewLine, vbNewLine, BANCO_RETORNO), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Me.Cursor = System.Windows.Forms.Cursors.Default
                objReadFile.Close()
                objReadFile = Nothing
                txt_Convenio.Focus()
                Exit Sub

            End If

            Ds_Conteudo_Arquivo = objReadFile.ReadLine

        Else

            MsgBox("O Cabeçalho do arquivo não foi encontrado!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            objReadFile.Close()
            objReadFile = Nothing
            txt_Convenio.Focus()
            Exit Sub

        End If

        ' conn_qserv copies the main form's session, status bar and database settings so that
        ' jalneMex.Boleto works from the same context; here it is used only to build cBoletos.
        Dim conn_qserv As New jalneMex.Conexao
        Dim rst As New ADODB.Recordset

        conn_qserv.Ds_Usuario = frm_Principal.st_Usuario.Text
        conn_qserv.Ds_Periodo = frm_Principal.st_Periodo.Text
        conn_qserv.Ds_UF = frm_Principal.st_UF.Text
        conn_qserv.st_Status_Principal = frm_Principal.st_Status
        conn_qserv.Tag_Exportacao = ""
        conn_qserv.frm_Pai_Principal = frm_Principal
        conn_qserv.CnBanco_Principal = ConexaoBd.CnBanco
        conn_qserv.Codigo_Empresa_Principal = dalroLor.Variaveis.Codigo_Empresa
        conn_qserv.Codigo_Filial_Principal = dalroLor.Variaveis.Codigo_Filial
        conn_qserv.Codigo_Usuario_Principal = dalroLor.Variaveis.Codigo_Usuario
        conn_qserv.ErrorProvider_Principal = frm_Principal.ErrorProvider
        conn_qserv.img_Menus_Principal = frm_Principal.img_Menus
        conn_qserv.sta_Menu_Principal = frm_Principal.sta_Menu
        conn_qserv.Loading_Principal = frm_Principal.Loading
        conn_qserv.User_DB_Principal = ConexaoBd.User_DB
        conn_qserv.Senha_DB_Principal = ConexaoBd.Senha_DB
        conn_qserv.Ds_Database_Name_Principal = dalroLor.Variaveis.Ds_DatabaseName_Relatorio
        conn_qserv.Ds_Server_Name_Principal = dalroLor.Variaveis.Ds_ServerName_Relatorio
        conn_qserv.frm_Chamou_Principal = dalroLor.Variaveis.frm_Chamou

        cBoletos = New jalneMex.Boleto(conn_qserv)

        ' Two convênio settings steer the loop. NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO equal to 2
        ' picks the alternate credit date for code "06". X_GERANOSSONUMERO decides how a line is
        ' matched to a parcel and whose nosso número is kept. The fallbacks are 0 and False.
        NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO = Funcoes.retornarValorConsulta(Of Long)(String.Format("SELECT NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO FROM SEL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {0}", txt_Convenio.Text), 0, False)
        X_GERANOSSONUMERO = Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT X_GERANOSSONUMERO FROM SEL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = {0}", txt_Convenio.Text), False, False)

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Try

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
            Application.DoEvents()

            ' Only the current user's earlier rows are removed, so imports by different users do
            ' not wipe each other's results.
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_FINANCEIRO_BOLETOS_RETORNO WHERE CD_USUARIO = {0}", Variaveis.Codigo_Usuario))

            ' Lines that do not start with "1" are read past without effect.
            While Ds_Conteudo_Arquivo IsNot Nothing

                ' Se o Primeiro Caracter for 1, Linha Detalhe do Arquivo Retorno...
                If Mid(Ds_Conteudo_Arquivo, 1, 1) = "1" Then

                    ' Reset on every line because it is overwritten only when the matched parcel
                    ' has a non-null note; otherwise a value from an earlier line would carry
                    ' over.
                    CD_NOTA_FATURAMENTO = 0

                    ' Positions 109-110 hold the occurrence code, which is also stored numerically
                    ' as CD_RETORNO_BANCO, e.g. "06" becomes 6.
                    CodigoRetornoBanco = Mid(Ds_Conteudo_Arquivo, 109, 2)

                    ' Dates are six ddmmyy digits turned into dd/mm/yy text. The credit date
                    ' normally comes from positions 111-116; only for code "06" with the convênio
                    ' setting equal to 2 is it read from 296-301.
                    If CodigoRetornoBanco = "06" AndAlso NR_DATA_BAIXA_TITULO_ARQUIVO_RETORNO = 2 Then

                        Ds_Data_Credito = String.Format("{0}/{1}/{2}", Mid(Ds_Conteudo_Arquivo, 296, 2), Mid(Ds_Conteudo_Arquivo, 298, 2), Mid(Ds_Conteudo_Arquivo, 300, 2))

                    Else

                        Ds_Data_Credito = String.Format("{0}/{1}/{2}", Mid(Ds_Conteudo_Arquivo, 111, 2), Mid(Ds_Conteudo_Arquivo, 113, 2), Mid(Ds_Conteudo_Arquivo, 115, 2))

                    End If


                    ' The due date always comes from positions 147-152.
                    Ds_Data_Vencimento = String.Format("{0}/{1}/{2}", Mid(Ds_Conteudo_Arquivo, 147, 2), Mid(Ds_Conteudo_Arquivo, 149, 2), Mid(Ds_Conteudo_Arquivo, 151, 2))

                    DS_IDENTIFICACAO_OCORRENCIA = cBoletos.GetOcorrenciaBancoNordeste(CodigoRetornoBanco)

                    ' Positions 63-69 pass through ToLong and back to text, which drops leading
                    ' zeros ("0001234" becomes "1234") and turns a non-numeric field into "0".
                    NR_NOSSO_NUMERO = CStr(Funcoes.ToLong(Mid(Ds_Conteudo_Arquivo, 63, 7).Trim, 0))

                    ' The field at 38-62 carries the lançamento and parcela. When it trims to 14
                    ' characters they are six digits each, at 40 and 46; otherwise they are seven
                    ' digits each, at 40 and 47. Unparseable parts become 0.
                    If Mid(Ds_Conteudo_Arquivo, 38, 25).Trim.Length = 14 Then

                        CD_LANCAMENTO = Funcoes.ToLong(Mid(Ds_Conteudo_Arquivo, 40, 6), 0)
                        CD_PARCELA = Funcoes.ToLong(Mid(Ds_Conteudo_Arquivo, 46, 6), 0)

                    Else

                        CD_LANCAMENTO = Funcoes.ToLong(Mid(Ds_Conteudo_Arquivo, 40, 7), 0)
                        CD_PARCELA = Funcoes.ToLong(Mid(Ds_Conteudo_Arquivo, 47, 7), 0)

                    End If

                    ' Positions 117-126 lose dashes and slashes before conversion, so "12345-6"
                    ' becomes 123456; a blank field gives 0.
                    If Mid(Ds_Conteudo_Arquivo, 117, 10).Trim <> "" Then
                        Cd_Titulo = Funcoes.ToLong(Mid(Ds_Conteudo_Arquivo, 117, 10).Trim.Replace("-", "").Replace("/", ""), 0)
                    Else
                        Cd_Titulo = 0
                    End If

                    frm_Principal.st_Status.Text = String.Format("Aguarde... Pesquisando Saldo Título Código [ {0} ]", CD_LANCAMENTO)
                    Application.DoEvents()

                    ' A client-side cursor makes RecordCount below report the real row count,
                    ' since ADO server-side cursors can report -1. These are set on every pass
                    ' because rst is reused and closed for each line.
                    rst.ActiveConnection = CnBanco
                    rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' With X_GERANOSSONUMERO off and a lançamento read from the line, the parcel
                    ' is found by lançamento, parcela and convênio; otherwise it is found by nosso
                    ' número and convênio.
                    If X_GERANOSSONUMERO = False And CD_LANCAMENTO > 0 Then

                        Cd_Convenio_Lay_Out = String.Format("SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA" &
                                                            " FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO" &
                                                            " WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = {0})" &
                                                            " AND (NR_PARCELA = {1})" &
                                                            " AND (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = {2})", CD_LANCAMENTO, CD_PARCELA, txt_Convenio.Text)

                    Else

                        Cd_Convenio_Lay_Out = String.Format("SELECT dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, " &
                                                            "dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO, dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA" &
                                                            " FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO" &
                                                            " WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_NOSSO_NUMERO = {0})" &
                                                            " And (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_CONVENIO = ", NR_NOSSO_NUMERO) & txt_Convenio.Text & ")"

                    End If

                    Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rst, Cd_Convenio_Lay_Out)

                    Cd_Convenio_Lay_Out = String.Empty
                    ' On a match with X_GERANOSSONUMERO on, the database's nosso número replaces
                    ' the file's. With it off, the file's number is written onto the parcel, keyed
                    ' by the lançamento and parcela read from the line.
                    If rst.RecordCount > 0 Then

                        If X_GERANOSSONUMERO = True Then

                            NR_NOSSO_NUMERO = rst.Fields("NR_NOSSO_NUMERO").Value

                        Else

                            frm_Principal.st_Status.Text = String.Format("Aguarde... Atualizando Nosso Número [ {0} ]", CD_LANCAMENTO)
                            Application.DoEvents()

                            CnBanco.Execute(String.Format("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS Set NR_NOSSO_NUMERO = {0}" &
                                                          " WHERE (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = {1}) And (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = {2})", NR_NOSSO_NUMERO, CD_LANCAMENTO, CD_PARCELA))

                        End If

                        ' The matched row overrides the codes read from the file. CD_CONVENIO is
                        ' set to 1 here and to 0 when nothing matched, and that value fills the
                        ' X_LOCALIZADO position of the insert.
                        X_BOLETO_AGRUPADO = rst.Fields("X_BOLETO_AGRUPADO").Value
                        CD_CLIENTE = rst.Fields("CD_CLIENTE").Value
                        CD_LANCAMENTO = rst.Fields("CD_LANCAMENTO").Value
                        CD_PARCELA = rst.Fields("NR_PARCELA").Value
                        CD_CONVENIO = 1
                        VL_PARCELA_ORIGINAL = If(IsDBNull(rst.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value), 0, rst.Fields("VL_PARCELA_ORIGINAL_TITULO_AGRUPADO").Value)
                        VL_SALDO = rst.Fields("VL_SALDO").Value
                        If Not (IsDBNull(rst.Fields("CD_NOTA_FATURAMENTO").Value)) Then
                            CD_NOTA_FATURAMENTO = rst.Fields("CD_NOTA_FATURAMENTO").Value
                        End If

                    Else

                        ' Without a match, all parcel fields are zeroed so the line is still
                        ' inserted, with 0 in X_LOCALIZADO.
                        X_BOLETO_AGRUPADO = False
                        CD_CLIENTE = 0
                        CD_LANCAMENTO = 0
                        CD_PARCELA = 0
                        CD_CONVENIO = 0
                        VL_PARCELA_ORIGINAL = 0
                        VL_SALDO = 0

                    End If

                    ' Closing here lets the same Recordset be reopened for the next line.
                    rst.Close()

                    VL_PAGO = Funcoes.ToDouble(String.Format("{0},{1}", Mid(Ds_Conteudo_Arquivo, 241, 11), Mid(Ds_Conteudo_Arquivo, 252, 2)), 0)

                    VL_TITULO = Funcoes.ToDouble(String.Format("{0},{1}", Mid(Ds_Conteudo_Arquivo, 176, 11), Mid(Ds_Conteudo_Arquivo, 187, 2)), 0)
                    VL_JUROS_MULTA = Funcoes.ToDouble(String.Format("{0},{1}", Mid(Ds_Conteudo_Arquivo, 202, 11), Mid(Ds_Conteudo_Arquivo, 213, 2)), 0) _
                                   + Funcoes.ToDouble(String.Format("{0},{1}", Mid(Ds_Conteudo_Arquivo, 267, 11), Mid(Ds_Conteudo_Arquivo, 278, 2)), 0)

                    VL_DESPESAS_BANCARIA = Funcoes.ToDouble(String.Format("{0},{1}", Mid(Ds_Conteudo_Arquivo, 189, 11), Mid(Ds_Conteudo_Arquivo, 200, 2)), 0)
                    VL_DESCONTO = Funcoes.ToDouble(String.Format("{0},{1}", Mid(Ds_Conteudo_Arquivo, 254, 11), Mid(Ds_Conteudo_Arquivo, 265, 2)), 0)
                    VL_TARIFA_DESCONTA = Funcoes.ToDouble(String.Format("{0},{1}", Mid(Ds_Conteudo_Arquivo, 153, 11), Mid(Ds_Conteudo_Arquivo, 164, 2)), 0)

                    ' Estorno de Desconto Realizar a Tarifa...
                    If VL_DESCONTO > 0 Then

                        ' When the file reports any discount, the stored discount becomes the
                        ' amount from 153-165, e.g. a discount of 5,00 and a tariff of 2,50 store
                        ' 2,50; a zero discount stays zero.
                        VL_DESCONTO = VL_TARIFA_DESCONTA

                    End If

                    ' When the form member X_Lancar_Tarfica_Desconto is False, the value read from
                    ' 176-188 is zeroed before insertion.
                    If Not (X_Lancar_Tarfica_Desconto) Then

                        VL_TITULO = 0

                    End If

                    ' The label is set only to "Sim" here and never reset, so once one grouped
                    ' parcel appears it stays "Sim" for the rest of the import.
                    If X_BOLETO_AGRUPADO Then

                        lbl_Boleto_Agrupado.Text = "Sim"

                    End If

                    frm_Principal.st_Status.Text = String.Format("Aguarde... Gerando Retorno Título [ {0} ]", Cd_Titulo)
                    Application.DoEvents()

                    ' Insere Movimento Bancário para Baixa Posterior..
                    Dim sql As New System.Text.StringBuilder

                    ' Values are matched to this column list by position only, so adding, removing
                    ' or reordering a column needs the same change in the VALUES part below.
                    sql.Append("INSERT INTO DBO.TMP_FINANCEIRO_BOLETOS_RETORNO ( ")
                    sql.Append("           VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, CD_LANCAMENTO, X_BOLETO_AGRUPADO, ")
                    sql.Append("           NR_PARCELA, CD_NOTA_FATURAMENTO, CD_CLIENTE, CD_USUARIO, CD_RETORNO_BANCO, ")
                    sql.Append("           NR_DOCUMENTO, DS_IDENTIFICACAO_TITULO, NR_NOSSO_NUMERO, ")
                    sql.Append("           DT_VENCIMENTO, DT_CREDITO, VL_DESPESAS, VL_TITULO, ")
                    sql.Append("           VL_PAGO, VL_DESCONTO, VL_JURO, VL_SALDO, X_DESCONTADO, ")
                    sql.Append("           X_LOCALIZADO, DS_IDENTIFICACAO_OCORRENCIA, DS_MOTIVO_OCORRENCIA_HUM, DS_MOTIVO_OCORRENCIA_DOIS, ")
                    sql.Append("           DS_MOTIVO_OCORRENCIA_TRES, DS_MOTIVO_OCORRENCIA_QUATRO, DS_MOTIVO_OCORRENCIA_CINCO ")
                    sql.Append("       )")
                    sql.Append("VALUES ( ")
                    ' ToString follows the current culture, so a comma decimal separator is
                    ' replaced with the dot SQL Server expects; X_BOLETO_AGRUPADO becomes 1 or 0.
                    sql.Append(String.Format("          {0}, {1}, {2}, ", VL_PARCELA_ORIGINAL.ToString.Replace(",", "."), CD_LANCAMENTO, IIf(X_BOLETO_AGRUPADO, 1, 0)))
                    sql.Append(String.Format("          {0}, {1}, {2}, {3}, {4}, ", CD_PARCELA, CD_NOTA_FATURAMENTO, CD_CLIENTE, Variaveis.Codigo_Usuario, Funcoes.ToLong(CodigoRetornoBanco, 0)))
                    ' The document number at 127-146 has its single quotes doubled so it stays a
                    ' valid literal; a nosso número equal to 0 is written as NULL.
                    sql.Append(String.Format("          {0}, '{1}', {2}, ", Cd_Titulo, Mid(Ds_Conteudo_Arquivo, 127, 20).Trim.Replace("'", "''"), IIf(NR_NOSSO_NUMERO = 0, "NULL", "'" & NR_NOSSO_NUMERO.ToString & "'")))
                    ' A day part of "00" marks an empty date and gives NULL; otherwise CONVERT
                    ' style 3 reads the text as dd/mm/yy.
                    sql.Append(String.Format("          {0}, ", IIf(Ds_Data_Vencimento.Substring(0, 2) <> "00", String.Format(" CONVERT(DATETIME, '{0}', 3)", Ds_Data_Vencimento.Replace("'", "''")), "NULL")))
                    sql.Append(String.Format("          {0}, ", IIf(Ds_Data_Credito.Substring(0, 2) <> "00", String.Format(" CONVERT(DATETIME, '{0}', 3)", Ds_Data_Credito.Replace("'", "''")), "NULL")))
                    sql.Append(String.Format("          {0}, {1}, ", VL_TITULO.ToString.Replace(",", "."), VL_TARIFA_DESCONTA.ToString.Replace(",", ".")))
                    sql.Append(String.Format("          {0}, {1}, ", VL_DESCONTO.ToString.Replace(",", "."), VL_PAGO.ToString.Replace(",", ".")))
                    sql.Append(String.Format("          {0}, {1}, 0, ", VL_JUROS_MULTA.ToString.Replace(",", "."), VL_SALDO.ToString.Replace(",", ".")))
                    ' If GetOcorrenciaBancoNordeste gives Nothing, If turns it into an empty
                    ' string before quoting; the five motive columns are always empty for this
                    ' bank.
                    sql.Append(String.Format("          {0}, '{1}', '', '', ", CD_CONVENIO, If(DS_IDENTIFICACAO_OCORRENCIA, "").Replace("'", "''")))
                    sql.Append("          '', '', '' ")
                    sql.Append("       ) ")

                    ' Each line is inserted on its own, so an exception leaves the rows already
                    ' written in the temporary table.
                    CnBanco.Execute(sql.ToString)

                End If

                Ds_Conteudo_Arquivo = objReadFile.ReadLine

            End While

            ' Runs only after the last line has been read and inserted; an exception skips it.
            Carrega_Grid()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure, database errors included, ends the loop and is reported with the method
            ' name; Finally still restores the cursor and closes the reader.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
            rst = Nothing
            objReadFile.Close()
        End Try

    End Sub

End Class
