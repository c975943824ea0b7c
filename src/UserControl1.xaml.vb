' Fills an Infragistics data grid with a fixed set of records and colors one column by its value.
' When the grid sets up its field layout, the handler adds an "Ultilization" field whose cell
' foreground is bound to that cell's own Value through MyConverter. The converter gives values
' above 100 red and everything else green. SetData supplies the rows, and CDataClass carries the
' ID, Name and Ultilization values shown.
Imports Infragistics.Windows.DataPresenter
Imports Infragistics.Windows.DataPresenter.Events
Imports System.Globalization

Public Class UserControl1

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' The added field's name matches the CDataClass property spelling "Ultilization", so the field
    ''' pairs with that property.
    ''' </summary>
    Private Sub dgrData_FieldLayoutInitialized(sender As Object, e As FieldLayoutInitializedEventArgs) Handles dgrData.FieldLayoutInitialized
        Dim fieldUltilization As New Field()
        fieldUltilization.Name = "Ultilization"

        Dim dataBinding As New System.Windows.Data.Binding("Value")
        dataBinding.Converter = New MyConverter
        ' Self makes the binding read Value from the CellValuePresenter the style is applied to,
        ' so each cell is colored by its own content rather than a shared source.
        dataBinding.RelativeSource = New System.Windows.Data.RelativeSource(System.Windows.Data.RelativeSourceMode.Self)

        Dim cellValuePresenterStyle As New System.Windows.Style(GetType(CellValuePresenter))
        cellValuePresenterStyle.Setters.Add(New System.Windows.Setter(System.Windows.Controls.Control.ForegroundProperty, dataBinding))
        fieldUltilization.Settings.CellValuePresenterStyle = cellValuePresenterStyle

        e.FieldLayout.Fields.Add(fieldUltilization)

        ' This turns on editing for every field in the layout, not just the added one.
        e.FieldLayout.FieldSettings.AllowEdit = True

    End Sub
    Public Sub SetData()

        Dim aryData As New List(Of CDataClass)()

        Call aryData.Add(New CDataClass(1, "A", "100"))
        Call aryData.Add(New CDataClass(1, "B", "101"))
        Call aryData.Add(New CDataClass(1, "C", "100"))
        Call aryData.Add(New CDataClass(1, "D", "101"))
        Call aryData.Add(New CDataClass(1, "E", "100"))

        ' B and D hold "101" and render red, while the "100" rows render green because the test is
        ' strictly greater than 100.
        dgrData.DataSource = aryData
    End Sub


End Class
Public Class MyConverter
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(value As Object, _
                            targetType As System.Type, _
                            parameter As Object, _
                            culture As System.Globalization.CultureInfo) _
                            As Object _
                                Implements System.Windows.Data.IValueConverter.Convert

        Dim dblValue As Double = 0

        ' Text that does not parse as a Double fails TryParse and falls to green. For example,
        ' "101" parses to 101, which is above 100, so it is red.
        If Double.TryParse(CStr(value), dblValue) AndAlso dblValue > 100 Then
            Return System.Windows.Media.Brushes.Red
        Else
            Return System.Windows.Media.Brushes.Green
        End If

    End Function

    Public Function ConvertBack(value As Object, _
                                targetType As System.Type, _
                                parameter As Object, _
                                culture As System.Globalization.CultureInfo) _
                                As Object _
                                    Implements System.Windows.Data.IValueConverter.ConvertBack

        ' Binding.DoNothing leaves the source untouched if a back-conversion is ever requested.
        Return System.Windows.Data.Binding.DoNothing

    End Function
End Class
Public Class CDataClass

    Private m_nId As Integer
    Private m_strName As String
    ''' <summary>
    ''' Utilization is kept as text, and only the converter interprets it as a number.
    ''' </summary>
    Private m_strUtilization As String

    Public Sub New(ByVal i_nID As Integer, _
                   ByVal i_strName As String, _
                   ByVal i_strUtilization As String)

        m_nId = i_nID
        m_strName = i_strName
        m_strUtilization = i_strUtilization

    End Sub

    Public Property ID() As Integer
        Get
            Return m_nId
        End Get
        Set(ByVal value As Integer)
            m_nId = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return m_strName
        End Get
        Set(ByVal value As String)
            m_strName = value
        End Set
    End Property

    Public Property Ultilization() As String
        Get
            Return m_strUtilization
        End Get
        Set(ByVal value As String)
            m_strUtilization = value
        End Set
    End Property


End Class
