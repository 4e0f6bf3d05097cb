' Stand-in for the report viewer control (Microsoft.Reporting.WinForms), a renderer that Mono
' lacks. It renders no pages: RefreshReport shows the rows of the data source that the loaded
' report definition's table names, in a grid with that table's columns in the definition's order.
' Only the members that PIDRpt calls.
Namespace Global.Microsoft.Reporting.WinForms

    Public Class ReportDataSource
        Public Property Name As String
        Public Property Value As Object

        Public Sub New(ByVal name As String, ByVal dataSourceValue As Object)
            Me.Name = name
            Value = dataSourceValue
        End Sub
    End Class

    Public Class LocalReport
        Public ReadOnly Property DataSources As New System.Collections.ObjectModel.Collection(Of ReportDataSource)
        Friend Definition As XDocument

        Public Sub LoadReportDefinition(ByVal report As IO.Stream)
            Definition = XDocument.Load(report)
        End Sub
    End Class

    Public Class ReportViewer
        Inherits UserControl

        Private ReadOnly m_grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AutoGenerateColumns = False, .AllowUserToAddRows = False}

        Public Property ShowBackButton As Boolean = True
        Public Property ShowContextMenu As Boolean = True
        Public Property ShowCredentialPrompts As Boolean = True
        Public Property ShowDocumentMapButton As Boolean = True
        Public Property ShowFindControls As Boolean = True
        Public Property LocalReport As New LocalReport

        Public Sub New()
            Controls.Add(m_grid)
        End Sub

        ''' <summary>Drops the loaded definition, its data sources and the shown rows.</summary>
        Public Sub Reset()
            LocalReport = New LocalReport
            m_grid.DataSource = Nothing
            m_grid.Columns.Clear()
        End Sub

        Public Sub RefreshReport()
            m_grid.DataSource = Nothing
            m_grid.Columns.Clear()
            If LocalReport.Definition Is Nothing Then Exit Sub

            Dim ns As XNamespace = LocalReport.Definition.Root.Name.Namespace
            Dim table As XElement = LocalReport.Definition.Descendants(ns + "Table").First()
            Dim dataSetName As String = table.Element(ns + "DataSetName").Value
            ' Field name to data column, from the data set's field list.
            Dim dataFields As New Dictionary(Of String, String)
            For Each field As XElement In LocalReport.Definition.Descendants(ns + "DataSet").First(Function(d) d.@Name = dataSetName).Descendants(ns + "Field")
                dataFields(field.@Name) = field.Element(ns + "DataField").Value
            Next

            Dim headers = table.Element(ns + "Header").Descendants(ns + "Textbox").ToList()
            Dim details = table.Element(ns + "Details").Descendants(ns + "Textbox").ToList()
            For i As Integer = 0 To details.Count - 1
                ' A detail cell holds =Fields!Name.Value.
                Dim fieldName As String = System.Text.RegularExpressions.Regex.Match(details(i).Element(ns + "Value").Value, "Fields!(.+)\.Value").Groups(1).Value
                m_grid.Columns.Add(New DataGridViewTextBoxColumn With {.Name = dataFields(fieldName), .DataPropertyName = dataFields(fieldName), .HeaderText = headers(i).Element(ns + "Value").Value})
            Next
            m_grid.DataSource = LocalReport.DataSources.First(Function(s) s.Name = dataSetName).Value
        End Sub
    End Class

End Namespace
