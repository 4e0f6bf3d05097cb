''' <summary>
''' Writes the report definition (RDL 2005) of the report: data set "ESSI" with every column of
''' tblESSI as a field, and a table with a header row and a detail row of the selected columns, in
''' the order given.
''' </summary>
Public Class RdlGenerator
    Public AllFields As List(Of String)
    Public SelectedFields As List(Of String)

    Private Shared ReadOnly ns As XNamespace = "http://schemas.microsoft.com/sqlserver/reporting/2005/01/reportdefinition"

    Public Sub WriteXml(ByVal stream As IO.Stream)
        Dim report As New XElement(ns + "Report",
            New XElement(ns + "DataSources",
                New XElement(ns + "DataSource", New XAttribute("Name", "DummyDataSource"),
                    New XElement(ns + "ConnectionProperties", New XElement(ns + "DataProvider", "SQL"), New XElement(ns + "ConnectString")))),
            New XElement(ns + "DataSets",
                New XElement(ns + "DataSet", New XAttribute("Name", "ESSI"),
                    New XElement(ns + "Query", New XElement(ns + "DataSourceName", "DummyDataSource"), New XElement(ns + "CommandText")),
                    New XElement(ns + "Fields", AllFields.Select(Function(f) New XElement(ns + "Field", New XAttribute("Name", FieldName(f)), New XElement(ns + "DataField", f)))))),
            New XElement(ns + "Body",
                New XElement(ns + "ReportItems", CreateTable()),
                New XElement(ns + "Height", "0.5in")),
            New XElement(ns + "Width", (1.5 * SelectedFields.Count).ToString(Globalization.CultureInfo.InvariantCulture) & "in"),
            New XElement(ns + "LeftMargin", "0.5in"),
            New XElement(ns + "RightMargin", "0.5in"),
            New XElement(ns + "TopMargin", "0.5in"),
            New XElement(ns + "BottomMargin", "0.5in"))
        report.Save(stream)
    End Sub

    Private Function CreateTable() As XElement
        Return New XElement(ns + "Table", New XAttribute("Name", "Table1"),
            New XElement(ns + "DataSetName", "ESSI"),
            New XElement(ns + "Header",
                New XElement(ns + "TableRows", CreateRow("Header", Function(f) f, New XElement(ns + "Style", New XElement(ns + "FontWeight", "Bold")))),
                New XElement(ns + "RepeatOnNewPage", "true")),
            New XElement(ns + "Details",
                New XElement(ns + "TableRows", CreateRow("Detail", Function(f) "=Fields!" & FieldName(f) & ".Value", Nothing))),
            New XElement(ns + "TableColumns", SelectedFields.Select(Function(f) New XElement(ns + "TableColumn", New XElement(ns + "Width", "1.5in")))))
    End Function

    ''' <summary>One table row with a text box for each selected field; value gives each box's value.</summary>
    Private Function CreateRow(ByVal prefix As String, ByVal value As Func(Of String, String), ByVal style As XElement) As XElement
        Return New XElement(ns + "TableRow",
            New XElement(ns + "TableCells", SelectedFields.Select(Function(f, i) New XElement(ns + "TableCell",
                New XElement(ns + "ReportItems",
                    New XElement(ns + "Textbox", New XAttribute("Name", prefix & i),
                        style, New XElement(ns + "Value", value(f))))))),
            New XElement(ns + "Height", "0.25in"))
    End Function

    ''' <summary>RDL names are identifiers: other characters of a column name become "_".</summary>
    Private Shared Function FieldName(ByVal column As String) As String
        Return Text.RegularExpressions.Regex.Replace(column, "\W", "_")
    End Function
End Class
