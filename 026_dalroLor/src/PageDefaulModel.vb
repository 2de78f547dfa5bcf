''' <summary>
''' Describes a filter screen as four FieldModel entries and returns it as JSON. GetJsonView
''' rebuilds the list through CreateFields on every call and then serializes the whole object
''' wrapped in a ResultModel. The output has the shape {"Result":[{"Fields":[...]}]}, and the period
''' dates follow the current year at the moment of the call.
''' </summary>
Public Class PageDefaulModel
    Public Fields As List(Of FieldModel)

    ''' <summary>
    ''' Entries that leave a member unset keep FieldModel's defaults. Only CODIGOEMPRESA sets
    ''' Disabled to an empty string; the other three keep the text True, and CODIGOESTAB also keeps
    ''' the default Visible and NtcLinkEdit. The two lookup fields leave NtcEdit Nothing, while the
    ''' date fields set it True.
    ''' </summary>
    Private Sub CreateFields()
        ' The branch lookup matches on a composite key of company and branch codes, separated by a
        ' semicolon. The period is built as text from the current year, for example year-01-01
        ' through year-12-31.
        Fields = New List(Of FieldModel) From {
             New FieldModel() With {.Name = "CODIGOEMPRESA", .DisplayLabel = "Empresa", .DataType = DataType.FtSmallInt.ToString(),
                                    .MaxLength = 4, .TipoControle = TipoControle.LinkEdit.ToString(), .LinkLookupDataSetNome = "nGemDCEmpresa",
                                    .LinkLookupKeyFields = "CODIGOEMPRESA", .LinkKeyFields = "CODIGOEMPRESA", .LinkLookupResultField = "NOMEEMPRESA",
                                    .Hint = "Informe o código da empresa", .Alignment = Aligment.TaRigthJustify.ToString(), .NtcLinkEdit = True, .Oculto = False,
                                    .InputType = InputType.Number.ToString(), .BoldStyle = BoldStyle.Normal.ToString(), .NumeroColunas = 2, .AlignTH = AlignTH.Rigth.ToString(),
                                    .ControlClass = ControlClass.TextRight.ToString(), .DMClassName = DMClassName.TnDMSelecao.ToString(), .Visible = True, .Disabled = "",
                                    .Valor = "105", .ValorLookup = "EMPRESA EXEMPLO LTDA"},
             New FieldModel() With {.Name = "CODIGOESTAB", .DisplayLabel = "Filial", .DataType = DataType.FtSmallInt.ToString(), .MaxLength = 4, .TipoControle = TipoControle.LinkEdit.ToString(),
                                    .LinkLookupDataSetNome = "nGemDCEstab", .LinkLookupKeyFields = "CODIGOEMPRESA;CODIGOESTAB", .LinkKeyFields = "CODIGOEMPRESA;CODIGOESTAB",
                                    .LinkLookupResultField = "NOMEESTAB", .Hint = "Informe o código da matriz ou filial", .Alignment = Aligment.TaRigthJustify.ToString(),
                                    .InputType = InputType.Number.ToString(), .BoldStyle = BoldStyle.Normal.ToString(), .NumeroColunas = 2, .AlignTH = AlignTH.Rigth.ToString(),
                                    .ControlClass = ControlClass.TextRight.ToString(), .DMClassName = DMClassName.TnDMSelecao.ToString(),
                                    .Valor = "1", .ValorLookup = "EMPRESA EXEMPLO LTDA-Matriz"},
             New FieldModel() With {.Name = "DATALCTOFIS_MAIORIGUAL", .DisplayLabel = "Período Inicial", .DataType = DataType.FtDate.ToString(), .TipoControle = TipoControle.ActData.ToString(),
                                .LinkLookupDataSetNome = "nGemDCEstab", .Hint = "Informe a data inicial para o filtro do período fiscal", .Alignment = Aligment.TaLeftJustify.ToString(),
                                .InputType = InputType.Date.ToString(), .BoldStyle = BoldStyle.Normal.ToString(), .NumeroColunas = 4, .AlignTH = AlignTH.Left.ToString(),
                                .ControlClass = ControlClass.Datepicker.ToString(), .DMClassName = DMClassName.TnDMSelecao.ToString(), .NtcLinkEdit = False, .NtcEdit = True,
                                .Valor = $"{DateTime.Now.Year}-01-01"},
             New FieldModel() With {.Name = "DATALCTOFIS_MENORIGUAL", .DisplayLabel = "Período Final", .DataType = DataType.FtDate.ToString(), .TipoControle = TipoControle.ActData.ToString(),
                                .LinkLookupDataSetNome = "nGemDCEstab", .Hint = "Informe a data final para o filtro do período fiscal", .Alignment = Aligment.TaLeftJustify.ToString(),
                                .InputType = InputType.Date.ToString(), .BoldStyle = BoldStyle.Normal.ToString(), .NumeroColunas = 4, .AlignTH = AlignTH.Left.ToString(),
                                .ControlClass = ControlClass.Datepicker.ToString(), .DMClassName = DMClassName.TnDMSelecao.ToString(), .NtcLinkEdit = False, .NtcEdit = True,
                                .Valor = $"{DateTime.Now.Year}-12-31"}
            }
    End Sub


    Public Function GetJsonView() As String
        CreateFields()
        Dim jsonSerialiazar = New Web.Script.Serialization.JavaScriptSerializer()
        ' The object initializer replaces the list built by ResultModel's constructor with one
        ' that holds Me. JavaScriptSerializer writes public fields, so Fields and every FieldModel
        ' member appear in the JSON, including those left null.
        Return jsonSerialiazar.Serialize(New ResultModel With {.Result = New List(Of Object) From {Me}})
    End Function

End Class
