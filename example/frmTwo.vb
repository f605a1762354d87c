''' <summary>
''' Example host: a form named like the second of three entries, with the navigation bar docked
''' at its bottom, that writes each of the bar's events to the console.
''' </summary>
Public Class frmTwo
    Inherits Form

    Private WithEvents NavigationBar As New DI5_NavigationBar

    <STAThread()> Public Shared Sub Main()
        Application.Run(New frmTwo)
    End Sub

    Public Sub New()
        Name = "frmTwo"
        Text = "DI5_NavigationBar example"
        ClientSize = New System.Drawing.Size(540, 120)
        NavigationBar.Dock = DockStyle.Bottom
        Controls.Add(NavigationBar)
    End Sub

    Private Sub frmTwo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        NavigationBar.diprop_SetForms = New String(,) {{"frmOne", "Step one"}, {"frmTwo", "Second step"}, {"frmThree", "Third"}}
    End Sub

    Private Sub NavigationBar_Cancel() Handles NavigationBar.DINav_Cancel_Clicked
        Console.WriteLine("Cancel clicked")
    End Sub

    Private Sub NavigationBar_Previous() Handles NavigationBar.DINav_Previous_Clicked
        Console.WriteLine("Previous clicked")
    End Sub

    Private Sub NavigationBar_Next() Handles NavigationBar.DINav_Next_Clicked
        Console.WriteLine("Next clicked")
    End Sub

    Private Sub NavigationBar_Finish() Handles NavigationBar.DINav_Finish_Clicked
        Console.WriteLine("Finish clicked")
    End Sub

    Private Sub NavigationBar_FormSelection(ByVal sFormName As String) Handles NavigationBar.DINav_FormSelection_Changed
        Console.WriteLine("Form selected: " & sFormName)
    End Sub

End Class
