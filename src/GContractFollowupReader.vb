' Reads a spreadsheet file fully into memory, then answers cell lookups on its first sheet, using
' enum values as 1-based row and column positions.
Imports System.IO
Imports ExcelDataReader
Imports GData

Public Class GContractFollowupReader
	Implements IDisposable

	Private dataSet As DataSet

	Public Sub Open(customer As GContractCustomer)
		Open(PathToolkit.Instance.GetIndivPath(customer.Code.Value))
	End Sub

	Public Sub Open(path As String)
		Using stream = File.Open(path, FileMode.Open, FileAccess.Read)
			Using reader = ExcelReaderFactory.CreateReader(stream)
				dataSet = reader.AsDataSet()
			End Using
		End Using
	End Sub

	Public Sub Close()
	End Sub

	Public Function Read(row As GContractFollowup.RowEnum, column As GContractFollowup.ColumnEnum) As Object
		' Open must run first; row 3, column 2 maps to Rows(2).ItemArray(1).
		Return dataSet.Tables(0).Rows(CInt(row) - 1).ItemArray(CInt(column) - 1)
	End Function

	Public Sub Dispose() Implements IDisposable.Dispose
		Close()
	End Sub
End Class
