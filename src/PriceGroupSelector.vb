' Shows and edits a list of GItem price groups inside a user control. On load, Items is copied
' into the list box. The remove and add buttons then change the list box and Items together, so
' the two stay in step. Adding new groups depends on the AvailablePriceGroups callback, whose
' candidates appear in a multi-select dialog. UpdateContext refreshes the button states after each
' change.
Imports GData
Imports GBasic
Imports GUI

Public Partial Class PriceGroupSelector

    Public Delegate Function AvailablePriceGroupsFunction() As List(Of GItem)

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Items As List(Of GItem)
        Get
            ' The list is created on first read, so Load and the button handlers never see
            ' Nothing; assigning Nothing gives a new empty list on the next read.
            If _items Is Nothing Then
                _items = New List(Of GItem)
            End If
            Return _items
        End Get
        Set(value As List(Of GItem))
            _items = value
        End Set
    End Property

    Private Property _items As List(Of GItem)

    Public WriteOnly Property Title() As String
        Set(value As String)
            Me.lblTitle.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Fonction appelée pour déterminer la liste des rub:GPriceGroup disponibles à l'ajout dans le rub:GWindowsPrice;
    ''' retourne Nothing par défaut
    ''' </summary>
    Public AvailablePriceGroups As AvailablePriceGroupsFunction

    ''' <summary>
    ''' Met à jour l'état des contrôles
    ''' </summary>
    Private Sub UpdateContext()
        Me.cmdRemoveItem.Enabled = (Me.lstItems.SelectedIndex > -1)
        ' Add is enabled only once a callback is assigned, which cmdAddItem_Click relies on when
        ' it invokes it directly.
        Me.cmdAddItem.Enabled = (Me.AvailablePriceGroups Is Nothing = False)
    End Sub

    Private Sub PriceGroupSelector_Load(sender As Object, e As EventArgs) Handles Me.Load
        'C'est la source de données qui détermine la sélection qui doit être identique avant et après l'affichage du row:GWindowsPrice
        For Each item As GItem In Me.Items
            Me.lstItems.Items.Add(item)
        Next
        Me.UpdateContext()
    End Sub

    Private Sub lstItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstItems.SelectedIndexChanged
        Me.UpdateContext()
    End Sub

    Private Sub cmdRemoveItem_Click(sender As Object, e As EventArgs) Handles cmdRemoveItem.Click
        ' The selection is copied first because removing items from lstItems changes SelectedItems
        ' while it would still be enumerated.
        Dim selection As New List(Of Object)
        For Each selected As Object In Me.lstItems.SelectedItems
            selection.Add(selected)
        Next
        For Each o As Object In selection
            Me.lstItems.Items.Remove(o)
            Me.Items.Remove(CType(o, GItem))
        Next
        Me.UpdateContext()
    End Sub

    Private Sub cmdAddItem_Click(sender As Object, e As EventArgs) Handles cmdAddItem.Click
        Dim rank As List(Of GItem) = Me.AvailablePriceGroups.Invoke()
        ' A Nothing or empty candidate list ends the click without opening the dialog.
        If rank Is Nothing = False AndAlso rank.Count > 0 Then
            Dim objects As Object() = GU.AskItems(rank, Nothing, "Ajout d'un groupe tarifaire", "Groupes tarifaires disponibles:", SelectionMode.MultiExtended, False, True, Nothing)
            If objects Is Nothing = False AndAlso objects.Length > 0 Then
                ' Each chosen object is added to both the list box and Items, keeping them
                ' aligned.
                For Each item As GItem In objects
                    Me.lstItems.Items.Add(item)
                    Me.Items.Add(item)
                Next
                Me.UpdateContext()
            End If
        End If
    End Sub

End Class
