' Stands in for the report engine's ReportDocument (CrystalDecisions.CrystalReports.Engine), which
' the program's report classes inherit. It has no layout: it keeps the data handed to
' SetDataSource, the viewer shows that data as tables, and PrintToPrinter prints it as plain text.
Namespace CrystalReports.Engine

    Public Class ReportDocument
        Private _origen As Object
        Private ReadOnly _printOptions As New PrintOptions

        ''' <summary>Keeps the report's data: a DataSet, a DataTable, a DataView or any IEnumerable.</summary>
        Public Sub SetDataSource(ByVal dataSource As Object)
            _origen = dataSource
        End Sub

        Public ReadOnly Property PrintOptions() As PrintOptions
            Get
                Return _printOptions
            End Get
        End Property

        ''' <summary>Prints the report's tables as text lines on PrintOptions.PrinterName. A page
        ''' range of 0 to 0 means every page, the only range that callers ask for.</summary>
        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            Dim lineas As New List(Of String)
            For Each tabla As DataTable In Tablas()
                lineas.Add(tabla.TableName)
                Dim cols As New List(Of String)
                For Each col As DataColumn In tabla.Columns
                    cols.Add(col.ColumnName)
                Next
                lineas.Add(String.Join(vbTab, cols.ToArray()))
                For Each fila As DataRow In tabla.Rows
                    Dim valores As New List(Of String)
                    For Each valor As Object In fila.ItemArray
                        valores.Add(Convert.ToString(valor))
                    Next
                    lineas.Add(String.Join(vbTab, valores.ToArray()))
                Next
                lineas.Add("")
            Next

            Using doc As New Printing.PrintDocument
                If Not String.IsNullOrEmpty(_printOptions.PrinterName) Then doc.PrinterSettings.PrinterName = _printOptions.PrinterName
                doc.PrinterSettings.Copies = CShort(Math.Max(1, nCopies))
                doc.PrinterSettings.Collate = collated
                Dim siguiente As Integer = 0
                AddHandler doc.PrintPage,
                    Sub(sender As Object, e As Printing.PrintPageEventArgs)
                        Using fuente As New Font("Courier New", 9)
                            Dim y As Single = e.MarginBounds.Top
                            While siguiente < lineas.Count AndAlso y + fuente.GetHeight(e.Graphics) <= e.MarginBounds.Bottom
                                e.Graphics.DrawString(lineas(siguiente), fuente, Brushes.Black, e.MarginBounds.Left, y)
                                y += fuente.GetHeight(e.Graphics)
                                siguiente += 1
                            End While
                        End Using
                        e.HasMorePages = siguiente < lineas.Count
                    End Sub
                doc.Print()
            End Using
        End Sub

        ''' <summary>Closes the report: it lets go of its data.</summary>
        Public Sub Close()
            _origen = Nothing
        End Sub

        Public Sub Dispose()
            Close()
        End Sub

        ''' <summary>The data handed to SetDataSource, as tables: a DataSet gives its tables, a
        ''' DataView its rows, and any other list one column per public property of its items.</summary>
        Friend Function Tablas() As List(Of DataTable)
            Dim lista As New List(Of DataTable)
            If TypeOf _origen Is DataSet Then
                For Each tabla As DataTable In CType(_origen, DataSet).Tables
                    lista.Add(tabla)
                Next
            ElseIf TypeOf _origen Is DataTable Then
                lista.Add(CType(_origen, DataTable))
            ElseIf TypeOf _origen Is DataView Then
                lista.Add(CType(_origen, DataView).ToTable())
            ElseIf TypeOf _origen Is IEnumerable Then
                Dim tabla As New DataTable("Datos")
                For Each item As Object In CType(_origen, IEnumerable)
                    Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(item)
                    If tabla.Columns.Count = 0 Then
                        For Each prop As PropertyDescriptor In props
                            tabla.Columns.Add(prop.Name, GetType(Object))
                        Next
                    End If
                    Dim fila As DataRow = tabla.NewRow()
                    For Each col As DataColumn In tabla.Columns
                        If props(col.ColumnName) IsNot Nothing Then fila(col.ColumnName) = props(col.ColumnName).GetValue(item)
                    Next
                    tabla.Rows.Add(fila)
                Next
                lista.Add(tabla)
            End If
            Return lista
        End Function
    End Class

    ' Stands in for the engine's print options: the printer that PrintToPrinter uses.
    Public Class PrintOptions
        Public Property PrinterName() As String
    End Class

End Namespace
