' Helpers for importing electronic invoices: they map a document type's emission form to a code,
' choose the branch an invoice is booked to, work out its posting timestamp and effective entry
' date, and check whether either date falls in a closed accounting period. They share the form's
' data context, the loaded Nota list, the entry-date combo and text box, and the
' _notasPeriodoFechado list, which collects the numbers of blocked invoices.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Enumeradores
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Interface
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Interface
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Interface
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.ValueGroups
Imports Mivorio.FormBase
Imports Mivorio.PequenasEmpresas.Mivorio.DocumentosEletronicos

Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    Private Function ValidaFormaEmissao(codigoTipoDocumento As String)

        ' The string code is converted with CDbl before comparing, so it must be numeric; emission
        ' form 0 yields 1 and form 1 yields 2.
        Dim _tipo As Mivorio.Empresarial.BD.Tabelas.TipoDocumento = _contexto.TiposDocumento.FirstOrDefault(Function(x) x.Codigo = CDbl(codigoTipoDocumento))

        If _tipo.NumeroFormaEmissao = 0 Then
            Return 1
        ElseIf _tipo.NumeroFormaEmissao = 1 Then
            Return 2
        End If

    End Function


    Private Function ValidarFilial(codigoCliente As Integer, codigoTipoDocumento As Integer) As Integer
        Dim _tipo As Mivorio.Empresarial.BD.Tabelas.TipoDocumento = _contexto.TiposDocumento.FirstOrDefault(Function(x) x.Codigo = codigoTipoDocumento)

        If _tipo IsNot Nothing Then
            ' Transfer types with emission form 1 stay on the current branch without querying the
            ' entity.
            If _tipo.Transferencia = True Then
                If _tipo.NumeroFormaEmissao = 1 Then
                    Return Variaveis.Codigo_Filial
                End If
            End If
        End If

        Dim _codigoFilial As Integer = retornarValorConsulta(Of Integer)($"SELECT CD_FILIAL FROM SEL_EMPRESAS_FILIAIS WHERE CD_ENTIDADE =  {codigoCliente}", 0, False)

        ' A result of 0 means the entity has no branch of its own, so the current branch is used.
        If _codigoFilial = 0 Then
            Return Variaveis.Codigo_Filial
        Else
            Return _codigoFilial
        End If
    End Function

    Private Function ObterDataHoraLancamento(indice As Integer) As DateTime
        ' Index 1 posts at the current moment and ignores the XML date.
        If cmbDataEntrada.SelectedIndex = 1 Then
            Return DateTime.Now
        End If

        Dim dataEmissao As String = Nota(indice).dEmi
        If String.IsNullOrEmpty(dataEmissao) Then
            Return DateTime.Now
        End If

        Dim dataXml As DateTime
        ' A missing or non-matching dEmi also falls back to now, so this method always returns a
        ' value.
        If Not DateTime.TryParseExact(dataEmissao, "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dataXml) Then
            Return DateTime.Now
        End If

        Dim horaAtual = DateTime.Now
        ' Keeps the XML day but takes the current clock time, e.g. an emission of 05-03 imported
        ' at 14:20:11 posts at 14:20:11 on that day.
        Return New DateTime(dataXml.Year, dataXml.Month, dataXml.Day, horaAtual.Hour, horaAtual.Minute, horaAtual.Second)
    End Function

    ' Retorna a data de entrada efetiva da nota conforme o modo informado pelo usuário: hoje, data customizada ou data presente no XML.
    Private Function ObterDataEntradaEfetiva(dataEntradaXml As Object) As DateTime
        ' The mode is read from the first character of the combo text, not its index, so item
        ' captions must start with the digit.
        Dim modoData = cmbDataEntrada.Text.Substring(0, 1)
        If modoData = CStr(1) Then
            Return Date.Today
        ElseIf modoData = CStr(2) Then
            Return CDate(txt_Data_Entrada.Text)
        End If

        ' Any other mode uses the XML date when it parses, otherwise today.
        Return If(IsDate(dataEntradaXml), CDate(dataEntradaXml), Date.Today)
    End Function

    Private Function PeriodoContabilFechadoNota(cdEmpresa As Integer, cdFilial As Integer, dataEmissao As Object, dataEntradaEfetiva As Date, numeroDocumento As String) As Boolean
        ' An unparseable emission date is treated as open and is not recorded.
        If Not IsDate(dataEmissao) Then
            Return False
        End If

        ' The entry date is checked only when the emission date's period is open; either one being
        ' closed blocks the invoice.
        If Funcoes.Get_Periodo_Contabil_Fiscal_Fechado(cdEmpresa, cdFilial, Format(CDate(dataEmissao), "dd/MM/yyyy")) OrElse Funcoes.Get_Periodo_Contabil_Fiscal_Fechado(cdEmpresa, cdFilial, Format(dataEntradaEfetiva, "dd/MM/yyyy")) Then
            ' Numbers are appended on each call, so repeated checks of one invoice add duplicates.
            _notasPeriodoFechado.Add(numeroDocumento.ToString)
            Return True
        End If

        Return False
    End Function

End Class
