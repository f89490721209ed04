' Stand-in for Stimulsoft Reports.Net (StiReport, StiConfig, StiExportFormat), which no package
' registry serves. No renderer is rebuilt: a layout is the stand-in's own small XML (see Load), and
' a "rendered" report is plain text lines: the title, the texts of the text components, then for
' each table component its column captions and the rows of the registered table it names.

Namespace Stimulsoft.Report

    Public Enum StiExportFormat
        Pdf
        Excel
    End Enum

    Public Class StiConfig
        ''' <summary>Labels read by LoadLocalization (Key -> text); the viewer uses them for its buttons.</summary>
        Public Shared ReadOnly Localization As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>Reads &lt;Localization&gt;&lt;Item Key="..."&gt;text&lt;/Item&gt;...; Nothing is ignored.</summary>
        Public Shared Sub LoadLocalization(ByVal stream As Stream)
            If stream Is Nothing Then Exit Sub
            Dim doc As New XmlDocument
            doc.Load(stream)
            For Each n As XmlElement In doc.DocumentElement.SelectNodes("Item")
                Localization(n.GetAttribute("Key")) = n.InnerText
            Next
        End Sub

        Friend Shared Function GetLabel(ByVal key As String, ByVal fallback As String) As String
            If Localization.ContainsKey(key) Then Return Localization(key)
            Return fallback
        End Function
    End Class

    Public Class StiReport
        Private ReadOnly mData As New List(Of Object)
        Private mComponents As New StiComponentsCollection
        Private mTitle As String = ""
        Private mCompiled As StiReport
        Private mLines As List(Of String)

        Public Event Rendering As EventHandler
        Public Property StatusString As String = ""
        Public Property ViewerControl As IStiViewerControl

        Public ReadOnly Property CompiledReport As StiReport
            Get
                Return mCompiled
            End Get
        End Property

        ''' <summary>Registers a DataSet (all its tables) or a DataTable; kept across a later Load.</summary>
        Public Sub RegData(ByVal data As Object)
            mData.Add(data)
        End Sub

        ''' <summary>
        ''' Reads a layout: &lt;Report Title="..."&gt; with &lt;Text Name="..."&gt;default&lt;/Text&gt; and
        ''' &lt;Table Name="..." Source="registered table" [Form="true"]&gt;&lt;Column Field="..." [Label="text name"]&gt;caption&lt;/Column&gt;...&lt;/Table&gt;.
        ''' A table with no Column shows every column of its source; Form="true" shows each row as
        ''' "caption: value" lines; a Text inside a Table is a column caption that a Column's Label names.
        ''' </summary>
        Public Sub Load(ByVal layout As Byte())
            Dim doc As New XmlDocument
            doc.Load(New MemoryStream(layout))
            mTitle = doc.DocumentElement.GetAttribute("Title")
            mComponents = New StiComponentsCollection
            For Each n As XmlElement In doc.DocumentElement.ChildNodes.OfType(Of XmlElement)()
                If n.Name = "Text" Then
                    mComponents.Add(New StiText With {.Name = n.GetAttribute("Name"), .Text = n.InnerText})
                ElseIf n.Name = "Table" Then
                    Dim t As New StiTable With {.Name = n.GetAttribute("Name"), .Source = n.GetAttribute("Source"), .IsForm = n.GetAttribute("Form") = "true"}
                    For Each c As XmlElement In n.SelectNodes("Text")
                        mComponents.Add(New StiText With {.Name = c.GetAttribute("Name"), .Text = c.InnerText, .IsCaption = True})
                    Next
                    For Each c As XmlElement In n.SelectNodes("Column")
                        ' A Label is kept as "=name" and read from that caption component when rendering.
                        t.Columns.Add(New KeyValuePair(Of String, String)(c.GetAttribute("Field"), If(c.HasAttribute("Label"), "=" & c.GetAttribute("Label"), c.InnerText)))
                    Next
                    mComponents.Add(t)
                End If
            Next
            mCompiled = Nothing
            mLines = Nothing
        End Sub

        Public Function GetComponents() As StiComponentsCollection
            Return mComponents
        End Function

        Public Function GetComponents(ByVal name As String) As StiComponent
            Return mComponents(name)
        End Function

        Public Sub Compile()
            ' Compile only makes CompiledReport this same report in this stub, while in Stimulsoft
            ' Reports.Net Compile builds the report's code into an assembly and CompiledReport is
            ' a separate report object.
            mCompiled = Me
        End Sub

        ''' <summary>
        ''' showProgress is ignored here and rendering yields plain text lines, while the library's
        ''' Render lays the report out in pages and can show a progress window.
        ''' </summary>
        Public Sub Render(ByVal showProgress As Boolean)
            RaiseEvent Rendering(Me, EventArgs.Empty)
            mLines = BuildLines(" | ")
        End Sub

        ''' <summary>The rendered text, as the viewer shows it.</summary>
        Friend ReadOnly Property RenderedText As String
            Get
                If mLines Is Nothing Then Render(False)
                Return String.Join(Environment.NewLine, mLines)
            End Get
        End Property

        Public Sub Show()
            Render(False)
            If ViewerControl Is Nothing Then
                Dim f As New Form With {.Text = mTitle, .Size = New Size(800, 600)}
                Dim v As New StiViewerControl With {.Dock = DockStyle.Fill}
                f.Controls.Add(v)
                ViewerControl = v
                f.Show()
            End If
            ViewerControl.Report = Me
        End Sub

        Public Sub Print()
            Print(True, New PrinterSettings)
        End Sub

        Public Sub Print(ByVal showPrintDialog As Boolean, ByVal printerSettings As PrinterSettings)
            If mLines Is Nothing Then Render(False)
            Dim doc As New PrintDocument With {.DocumentName = mTitle}
            If printerSettings IsNot Nothing Then doc.PrinterSettings = printerSettings
            If showPrintDialog Then
                Using dlg As New PrintDialog With {.Document = doc}
                    If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                End Using
            End If
            Dim lineNo As Integer = 0
            AddHandler doc.PrintPage,
                Sub(s As Object, e As PrintPageEventArgs)
                    Using fnt As New Font("Courier New", 9)
                        Dim y As Single = e.MarginBounds.Top
                        Dim h As Single = fnt.GetHeight(e.Graphics)
                        While lineNo < mLines.Count AndAlso y + h <= e.MarginBounds.Bottom
                            e.Graphics.DrawString(mLines(lineNo), fnt, Brushes.Black, e.MarginBounds.Left, y)
                            y += h
                            lineNo += 1
                        End While
                    End Using
                    e.HasMorePages = lineNo < mLines.Count
                End Sub
            doc.Print()
        End Sub

        ''' <summary>Writes the report as UTF-8 text: Pdf as the viewer's lines, Excel as tab-separated lines.</summary>
        Public Sub ExportDocument(ByVal format As StiExportFormat, ByVal fileName As String, ByVal settings As Object)
            ' The settings argument is ignored and both formats come out as UTF-8 text, with tabs
            ' between cells for Excel, whereas the library writes a real PDF document or
            ' spreadsheet using those settings.
            If mLines Is Nothing Then Render(False)
            Dim lines As List(Of String) = If(format = StiExportFormat.Excel, BuildLines(vbTab), mLines)
            File.WriteAllLines(fileName, lines.ToArray, Encoding.UTF8)
        End Sub

        Private Function FindTable(ByVal name As String) As DataTable
            Dim found As DataTable = Nothing
            For Each d As Object In mData
                If TypeOf d Is DataSet AndAlso CType(d, DataSet).Tables.Contains(name) Then
                    found = CType(d, DataSet).Tables(name)
                ElseIf TypeOf d Is DataTable AndAlso String.Equals(CType(d, DataTable).TableName, name, StringComparison.OrdinalIgnoreCase) Then
                    found = CType(d, DataTable)
                End If
            Next
            Return found
        End Function

        Private Shared Function Plain(ByVal text As String) As String
            If text Is Nothing Then Return ""
            text = Regex.Replace(text, "<br\s*/?>", vbLf, RegexOptions.IgnoreCase)
            Return Regex.Replace(text, "<[^>]+>", "").Replace(vbCr, "")
        End Function

        Private Shared Function Cell(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If TypeOf value Is DateTime Then Return CDate(value).ToString("dd/MM/yyyy")
            If TypeOf value Is Decimal OrElse TypeOf value Is Double OrElse TypeOf value Is Single Then Return CDec(value).ToString("N2")
            Return Plain(value.ToString).Replace(vbLf, " ")
        End Function

        Private Function BuildLines(ByVal separator As String) As List(Of String)
            Dim lines As New List(Of String)
            If mTitle <> "" Then lines.Add(mTitle) : lines.Add("")
            For Each t As StiText In mComponents.OfType(Of StiText)()
                If Not t.IsCaption AndAlso Plain(t.Text).Trim <> "" Then lines.AddRange(Plain(t.Text).Split(CChar(vbLf)))
            Next
            For Each tb As StiTable In mComponents.OfType(Of StiTable)()
                Dim dt As DataTable = FindTable(tb.Source)
                If dt Is Nothing Then Continue For
                Dim cols As New List(Of KeyValuePair(Of String, String))
                For Each c As KeyValuePair(Of String, String) In tb.Columns
                    Dim caption As String = If(c.Value.StartsWith("="), CType(mComponents(c.Value.Substring(1)), StiText).Text, c.Value)
                    cols.Add(New KeyValuePair(Of String, String)(c.Key, Plain(caption).Replace(vbLf, " ")))
                Next
                If cols.Count = 0 Then
                    For Each c As DataColumn In dt.Columns
                        cols.Add(New KeyValuePair(Of String, String)(c.ColumnName, c.ColumnName))
                    Next
                End If
                lines.Add("")
                If Not tb.IsForm Then lines.Add(String.Join(separator, cols.Select(Function(c) c.Value)))
                For Each r As DataRow In dt.Rows
                    If r.RowState = DataRowState.Deleted Then Continue For
                    Dim row As DataRow = r
                    Dim cells As String() = cols.Select(Function(c) If(dt.Columns.Contains(c.Key), Cell(row(c.Key)), "")).ToArray
                    If tb.IsForm Then
                        lines.AddRange(cols.Select(Function(c, i) c.Value & ":" & If(separator = vbTab, vbTab, " ") & cells(i)))
                    Else
                        lines.Add(String.Join(separator, cells))
                    End If
                Next
            Next
            Return lines
        End Function
    End Class

End Namespace
