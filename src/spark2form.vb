''' <summary>The Secondary ignition map (page1): see mapgrid.</summary>
Public Class spark2form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event Write()
    Public Event Burn()
    Public Event writes2byte()
    Public Event ClosedForm()

    Private Sub spark2form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the grid from page1, so the window shows the Secondary map's bytes as they are in
        ' memory.
        loadmap(Grid, page1)
    End Sub

    Public Sub copyaxissitesin()
        axislabels(Grid)
    End Sub

    Private Sub Grid_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles Grid.CellValidating
        ' writes2byte is raised only when takecell accepted the edited cell into page1; a rejected
        ' cell raises nothing.
        If takecell(Grid, page1, e) Then RaiseEvent writes2byte()
    End Sub

    Private Sub WriteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteButton.Click
        ' The form sends nothing itself; whoever handles Write and Burn does the link work.
        RaiseEvent Write()
    End Sub

    Private Sub BurnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BurnButton.Click
        RaiseEvent Burn()
    End Sub

End Class
