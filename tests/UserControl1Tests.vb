''' <summary>
''' Checks the colouring of the Ultilization cells and the converter behind it.
''' </summary>
Public Class UserControl1Tests

    <Fact()>
    Public Sub SetDataColoursUltilizationCells()

        Dim objError As Exception = Nothing
        Dim aryForegrounds As New List(Of Object)()

        ' WPF controls need an STA thread.
        Dim objThread As New Threading.Thread(
            Sub()
                Try
                    Dim ctlControl As New GridTestForm.UserControl1()
                    Call ctlControl.SetData()
                    For Each ctlRow As StackPanel In ctlControl.FindName("dgrData").Content.Children
                        Dim ctlCell As Control = ctlRow.Children(0)
                        Call aryForegrounds.Add(ctlCell.Foreground)
                    Next
                Catch objException As Exception
                    ' An exception on the worker thread would not fail the test by itself, so it
                    ' is kept here and checked by Assert.Null after the thread ends.
                    objError = objException
                End Try
            End Sub)
        Call objThread.SetApartmentState(Threading.ApartmentState.STA)
        Call objThread.Start()
        ' Join waits until the worker has filled aryForegrounds, so the asserts read a complete
        ' list.
        Call objThread.Join()

        Assert.Null(objError)
        ' Holds one brush per row, in row order.
        Assert.Equal(New Object() {Brushes.Green, Brushes.Red, Brushes.Green, Brushes.Red, Brushes.Green}, aryForegrounds)

    End Sub

    <Fact()>
    Public Sub MyConverterGivesColoursAndWritesNothingBack()

        Dim objConverter As New GridTestForm.MyConverter()

        Assert.Same(Brushes.Red, objConverter.Convert("101", GetType(Brush), Nothing, Nothing))
        ' "100" is the boundary and stays Green; only the larger "101" gives Red.
        Assert.Same(Brushes.Green, objConverter.Convert("100", GetType(Brush), Nothing, Nothing))
        ' Text that is not a number also falls to Green.
        Assert.Same(Brushes.Green, objConverter.Convert("many", GetType(Brush), Nothing, Nothing))
        ' Binding.DoNothing tells the binding engine to leave the source value unchanged.
        Assert.Same(System.Windows.Data.Binding.DoNothing, objConverter.ConvertBack(Brushes.Red, GetType(String), Nothing, Nothing))

    End Sub

End Class
