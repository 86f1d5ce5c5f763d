' Stand-in for the ReportViewer control (Microsoft.Reporting.WinForms), a renderer this machine
' lacks. Only the members the client calls. RefreshReport reads the .rdlc named by ReportPath, takes
' the title and the fields of its data set, and shows the rows of the data source of the same name
' under them; a missing or unreadable report is an error shown in the viewer.
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Linq

Namespace Global.Microsoft.Reporting.WinForms

    Public Class ReportDataSource
        Public Property Name As String
        Public Property Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Class LocalReport
        Public Property ReportPath As String
        Public ReadOnly Property DataSources As New List(Of ReportDataSource)
    End Class

    Public Class ReportViewer
        Inherits UserControl

        Public ReadOnly Property LocalReport As New LocalReport
        Public ReadOnly lblTitle As New Label With {.Dock = DockStyle.Top, .Height = 30, .TextAlign = Drawing.ContentAlignment.MiddleCenter}
        Public ReadOnly grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

        Public Sub New()
            Controls.Add(grid)
            Controls.Add(lblTitle)
        End Sub

        Public Sub RefreshReport()
            grid.DataSource = Nothing
            grid.Columns.Clear()
            Try
                Dim path As String = LocalReport.ReportPath.Replace("\"c, IO.Path.DirectorySeparatorChar)
                Dim report As XElement = XElement.Load(path)
                Dim ns As XNamespace = report.Name.Namespace
                Dim dataSet As XElement = report.Descendants(ns + "DataSet").First
                lblTitle.Text = report.Descendants(ns + "Textbox").Where(Function(t) t.@Name = "Title").Descendants(ns + "Value").First.Value
                Dim source As DataTable = CType(LocalReport.DataSources.First(Function(d) d.Name = dataSet.@Name).Value, DataTable)
                Dim shown As New DataTable
                Dim fields = dataSet.Descendants(ns + "Field").Select(Function(f) f.Element(ns + "DataField").Value).ToList
                For Each field In fields
                    shown.Columns.Add(field)
                Next
                For Each row As DataRow In source.Rows
                    shown.Rows.Add(fields.Select(Function(f) If(source.Columns.Contains(f), row(f), DBNull.Value)).ToArray)
                Next
                grid.DataSource = shown
            Catch ex As Exception
                lblTitle.Text = "Error: " & ex.Message
            End Try
        End Sub
    End Class
End Namespace
