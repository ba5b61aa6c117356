''' <summary>The Primary ignition map (page0): see mapgrid.</summary>
Public Class form4

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event Write()
    Public Event Burn()
    Public Event writes1byte()
    Public Event ClosedForm()

    Private Sub form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' loadmap also adds a handler that puts page0's byte back in a cell when editing ends, so
        ' an entry that was not taken reverts.
        loadmap(Grid, page0)
    End Sub

    Public Sub copyaxissitesin()
        axislabels(Grid)
    End Sub

    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        ' writes1byte follows only a new byte 0-255 taken into page0; changedbyte then holds its
        ' index, e.g. row 2, column 5 is byte 41.
        If takecell(Grid, page0, e) Then RaiseEvent writes1byte()
    End Sub

    Private Sub WriteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteButton.Click
        RaiseEvent Write()
    End Sub

    Private Sub BurnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BurnButton.Click
        RaiseEvent Burn()
    End Sub

End Class
