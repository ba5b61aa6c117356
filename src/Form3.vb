''' <summary>
''' Port choice: ComboBox1 holds COM1 to COM8, index = port - 1.
''' </summary>
Public Class Form3

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Event PortHasChanged()

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        RaiseEvent PortHasChanged()
    End Sub

End Class
