''' <summary>
''' Shows UserControl1, filled by SetData, in a window.
''' </summary>
Module Program

    <STAThread()>
    Public Sub Main()

        Dim ctlGrid As New GridTestForm.UserControl1()
        Call ctlGrid.SetData()

        Dim objWindow As New Window()
        objWindow.Content = ctlGrid
        Call New Application().Run(objWindow)

    End Sub

End Module
