' Stand-in for the suite's GXComboBox control: a drop-down list of GItem (code and label) whose
' Text is the selected item's code; Change is raised whenever the selection changes. Written from the component's calls; not the suite's code.
Imports System.ComponentModel
Imports GBasic

Namespace GXComboBox

    Public Class GComboBox
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly _combo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill}

        Public Event Change(sender As Object, e As EventArgs)

        Public Sub New()
            Controls.Add(_combo)
            Height = _combo.Height
            AddHandler _combo.SelectedIndexChanged, Sub(s, e) RaiseEvent Change(Me, EventArgs.Empty)
        End Sub

        Public Property FontSize As Short
        Public Property Mask As String
        Public Property MaxLength As Short
        Public Property Tabul As Boolean
        Public Property TextProportion As Double
        Public Property UpperLower As Boolean
        Public Property VisibleText As Boolean

        Public Property GEnabled As Boolean
            Get
                Return _combo.Enabled
            End Get
            Set(value As Boolean)
                _combo.Enabled = value
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return _combo.SelectedIndex
            End Get
            Set(value As Integer)
                If value < _combo.Items.Count Then _combo.SelectedIndex = value
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Return _combo.SelectedItem
            End Get
            Set(value As Object)
                _combo.SelectedItem = value
            End Set
        End Property

        Public Sub SetItemList(items As GItemList)
            _combo.Items.Clear()
            For Each item In items
                _combo.Items.Add(item)
            Next
        End Sub

        ''' <summary>The selected item's code; setting a code selects that item, "" clears the choice.</summary>
        <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return GetSelectedCode()
            End Get
            Set(value As String)
                If _combo Is Nothing Then Return
                _combo.SelectedIndex = -1
                For i = 0 To _combo.Items.Count - 1
                    If DirectCast(_combo.Items(i), GItem).Code = value Then _combo.SelectedIndex = i : Exit For
                Next
            End Set
        End Property

        Public Function GetSelectedCode() As String
            Dim item = TryCast(_combo.SelectedItem, GItem)
            Return If(item Is Nothing, "", item.Code)
        End Function

        Public Function GetSelectedSuffix() As String
            Dim item = TryCast(_combo.SelectedItem, GItem)
            Return If(item Is Nothing, "", item.Suffix)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
