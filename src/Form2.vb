''' <summary>
''' The About window. It shows the program's name and version as the main window's title gives
''' them.
''' </summary>
Public Class Form2

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = Form1.Text
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Close()
    End Sub

End Class
