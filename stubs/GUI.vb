' Stand-in for the suite's GUI library: translated button texts, the list and date dialogs, field
' marking, message boxes, and the grid helpers (GXArray, GTDBGrid) over the C1TrueDBGrid stand-in.
' Small Windows Forms code written from the component's calls; not the suite's code.
Imports GBasic

Namespace GUI

    Public Module GUModule
        Public ReadOnly Property GU As GGUI
            Get
                Return GUIGlobal.Shared
            End Get
        End Property
    End Module

    Public Class GUIGlobal
        Friend Shared ReadOnly [Shared] As New GGUI()
        Public ReadOnly Property GU As GGUI
            Get
                Return [Shared]
            End Get
        End Property
    End Class

    Public Class GDeclaration
        Public Enum EGGUIDglobalMessages
            GlobalMessageOK
            GlobalMessageCancel
            cmdCancel
            cmdDisplay
            cmdPrint
            fraFilter
        End Enum

        Public Enum ETypeMessageBox
            EYesNo
        End Enum
    End Class

    Public Class GTranslator
        Public Function GetGlobalMessage(message As GDeclaration.EGGUIDglobalMessages) As String
            Select Case message
                Case GDeclaration.EGGUIDglobalMessages.GlobalMessageOK : Return "OK"
                Case GDeclaration.EGGUIDglobalMessages.GlobalMessageCancel : Return "Annuler"
                Case GDeclaration.EGGUIDglobalMessages.cmdCancel : Return "Fermer"
                Case GDeclaration.EGGUIDglobalMessages.cmdDisplay : Return "Afficher"
                Case GDeclaration.EGGUIDglobalMessages.cmdPrint : Return "Imprimer"
                Case Else : Return "Filtre"
            End Select
        End Function
    End Class

    Public Class GGUI
        Private ReadOnly _translator As New GTranslator()

        Public ReadOnly Property Translator As GTranslator
            Get
                Return _translator
            End Get
        End Property

        ''' <summary>A dialog with OK and Cancel around <paramref name="body"/>; True on OK.</summary>
        Private Shared Function RunDialog(title As String, prompt As String, body As Control, icon As Icon, Optional accept As Func(Of Boolean) = Nothing) As Boolean
            Using dlg As New Form()
                dlg.Text = title
                dlg.FormBorderStyle = FormBorderStyle.FixedDialog
                dlg.StartPosition = FormStartPosition.CenterScreen
                dlg.MinimizeBox = False
                dlg.MaximizeBox = False
                dlg.ClientSize = New Size(360, body.Height + 80)
                If icon IsNot Nothing Then dlg.Icon = icon
                Dim label As New Label With {.Text = prompt, .Location = New Point(10, 8), .AutoSize = True}
                body.Location = New Point(10, 28)
                body.Width = 340
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(190, body.Bottom + 12), .Name = "ok"}
                Dim cancel As New Button With {.Text = "Annuler", .DialogResult = DialogResult.Cancel, .Location = New Point(275, body.Bottom + 12), .Name = "cancel"}
                dlg.Controls.AddRange(New Control() {label, body, ok, cancel})
                dlg.AcceptButton = ok
                dlg.CancelButton = cancel
                ' OK closes the dialog only once accept agrees.
                If accept IsNot Nothing Then AddHandler dlg.FormClosing, Sub(sender, e) e.Cancel = dlg.DialogResult = DialogResult.OK AndAlso Not accept()
                Return dlg.ShowDialog() = DialogResult.OK
            End Using
        End Function

        ''' <summary>Lets the user pick items from a list; an empty array on Cancel.</summary>
        Public Function AskItems(items As List(Of GItem), defaults As List(Of GItem), title As String, prompt As String, mode As SelectionMode, sorted As Boolean, multiColumn As Boolean, icon As Icon) As Object()
            Dim list As New ListBox With {.SelectionMode = mode, .Height = 160, .Name = "items"}
            For Each item In items
                list.Items.Add(item)
            Next
            If defaults IsNot Nothing Then
                For Each item In defaults
                    Dim index = list.Items.IndexOf(item)
                    If index >= 0 Then list.SetSelected(index, True)
                Next
            End If
            If Not RunDialog(title, prompt, list, icon) Then Return New Object() {}
            Dim result(list.SelectedItems.Count - 1) As Object
            list.SelectedItems.CopyTo(result, 0)
            Return result
        End Function

        ''' <summary>Asks a date between the bounds; sets <paramref name="cancel"/> when the user cancels.</summary>
        Public Sub AskDate(value As GBDate, minimum As GBDate, maximum As GBDate, cancel As GBBoolean, prompt As String, title As String)
            ' The bounds are checked on OK: Mono's picker throws from its key handlers when a typed
            ' date leaves MinDate/MaxDate.
            Dim first = minimum.Value.Date, last = maximum.Value.Date
            Dim picker As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Name = "date"}
            picker.Value = If(value.Value.Date < first, first, If(value.Value.Date > last, last, value.Value.Date))
            cancel.Value = Not RunDialog(title, prompt, picker, Nothing,
                                         Function()
                                             If picker.Value.Date >= first AndAlso picker.Value.Date <= last Then Return True
                                             MsgBox(String.Format("La date doit être comprise entre le {0:d} et le {1:d}.", first, last), MsgBoxStyle.Exclamation, title)
                                             ' Without a window manager the message box leaves no control with the keyboard.
                                             picker.Focus()
                                             Return False
                                         End Function)
            If Not cancel.Value Then value.Value = picker.Value.Date
        End Sub

        ''' <summary>Marks the label red when the field is not valid; returns <paramref name="valid"/>.</summary>
        Public Function IsFieldValid(valid As Boolean, label As Label) As Boolean
            label.ForeColor = If(valid, SystemColors.ControlText, Color.Red)
            Return valid
        End Function
    End Class

    Public Class GMessageBox
        Public Shared Function Display(type As GDeclaration.ETypeMessageBox) As MsgBoxResult
            Return MsgBox("Les modifications seront perdues. Voulez-vous quitter ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        End Function
    End Class

    Public Class GErrorMessage
        Public Shared Sub Display(err As GError)
            MsgBox(err.ToString(), MsgBoxStyle.Exclamation)
        End Sub
    End Class

    ''' <summary>A two-dimensional array of texts bound to a grid as a table.</summary>
    Public Class GXArray
        Private _table As New DataTable()
        Private _firstRow, _firstColumn As Integer

        Public Sub [Redim](firstRow As Integer, lastRow As Integer, firstColumn As Integer, lastColumn As Integer)
            _table = New DataTable()
            _firstRow = firstRow
            _firstColumn = firstColumn
            For c = firstColumn To lastColumn
                _table.Columns.Add(CStr(c - firstColumn), GetType(String))
            Next
            For r = firstRow To lastRow
                _table.Rows.Add(_table.NewRow())
            Next
        End Sub

        Public Property Value(row As Integer, column As Integer) As String
            Get
                Return CStr(_table.Rows(row - _firstRow)(column - _firstColumn))
            End Get
            Set(v As String)
                _table.Rows(row - _firstRow)(column - _firstColumn) = v
            End Set
        End Property

        Public Sub BindToGrid(grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid)
            grid.DataSource = _table
        End Sub
    End Class

    ''' <summary>The grid's selected rows, as row numbers in ascending order.</summary>
    Public Class GSelBookmarks
        Implements IEnumerable

        Private ReadOnly _owner As GTDBGrid

        Friend Sub New(owner As GTDBGrid)
            _owner = owner
        End Sub

        Private Function Rows() As List(Of Integer)
            Dim result As New List(Of Integer)
            If _owner.List IsNot Nothing Then
                For Each row As DataGridViewRow In _owner.List.SelectedRows
                    result.Add(row.Index)
                Next
            End If
            result.Sort()
            Return result
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Rows().Count
            End Get
        End Property

        Public Sub Add(bookmark As Object)
            Dim index = CInt(bookmark)
            If index >= 0 AndAlso index < _owner.List.Rows.Count Then _owner.List.Rows(index).Selected = True
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Rows().GetEnumerator()
        End Function
    End Class

    Public Class GTDBGrid
        Public Property List As C1.Win.C1TrueDBGrid.C1TrueDBGrid
        Public Property RowCount As Integer
        Private ReadOnly _selBookmarks As GSelBookmarks

        Public Sub New()
            _selBookmarks = New GSelBookmarks(Me)
        End Sub

        Public ReadOnly Property SelBookmarks As GSelBookmarks
            Get
                Return _selBookmarks
            End Get
        End Property

        Public Sub SelectAllRows()
            List.SelectAll()
        End Sub

        Public Shared Sub SetStandardStyle(grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid, editable As Boolean)
            grid.ReadOnly = Not editable
            grid.RowHeadersVisible = False
            grid.AllowUserToAddRows = False
            grid.AllowUserToDeleteRows = False
            grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End Sub
    End Class

End Namespace
