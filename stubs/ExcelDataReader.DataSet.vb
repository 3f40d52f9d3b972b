' Stand-in for the ExcelDataReader.DataSet package (not served): AsDataSet over the core reader.
' One table per sheet, sheet row 1 = table row 0, column A = column 0, no header row, Object
' columns, empty cells DBNull; empty rows between data rows are kept, trailing ones dropped.
Imports System.Runtime.CompilerServices

Namespace ExcelDataReader

    Public Module ExcelDataReaderExtensions

        <Extension()>
        Public Function AsDataSet(self As IExcelDataReader) As DataSet
            Dim result As New DataSet()
            Do
                Dim table As New DataTable(self.Name)
                Dim rows As New List(Of Object())
                Dim lastUsed As Integer = -1
                While self.Read()
                    Dim values(self.FieldCount - 1) As Object
                    Dim used As Boolean = False
                    For i = 0 To self.FieldCount - 1
                        Dim value = self.GetValue(i)
                        values(i) = If(value Is Nothing, DBNull.Value, value)
                        If value IsNot Nothing Then used = True
                    Next
                    rows.Add(values)
                    If used Then lastUsed = rows.Count - 1
                End While
                For i = 0 To self.FieldCount - 1
                    table.Columns.Add("Column" & i, GetType(Object))
                Next
                For r = 0 To lastUsed
                    Dim row = table.NewRow()
                    For c = 0 To Math.Min(rows(r).Length, table.Columns.Count) - 1
                        row(c) = rows(r)(c)
                    Next
                    table.Rows.Add(row)
                Next
                result.Tables.Add(table)
            Loop While self.NextResult()
            Return result
        End Function

    End Module

End Namespace
