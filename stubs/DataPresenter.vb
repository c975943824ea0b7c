' This is a stand-in for the Infragistics DataPresenter, which no package registry serves. It holds only
' what GridTestForm uses; a user with the real assemblies references them instead of this project.
<Assembly: System.Windows.Markup.XmlnsDefinition("http://infragistics.com/DataPresenter", "Infragistics.Windows.DataPresenter")>

''' <summary>
''' A grid that shows one row for each item of its data source, with one cell for each field of its layout.
''' </summary>
Public Class XamDataGrid
    Inherits ContentControl

    Private m_aryDataSource As IEnumerable

    Public Event FieldLayoutInitialized As EventHandler(Of Events.FieldLayoutInitializedEventArgs)

    Public Property DataSource() As IEnumerable
        Get
            Return m_aryDataSource
        End Get
        Set(ByVal value As IEnumerable)
            m_aryDataSource = value

            ' Each data source gets a new layout, which the handlers fill with fields.
            Dim objFieldLayout As New FieldLayout()
            RaiseEvent FieldLayoutInitialized(Me, New Events.FieldLayoutInitializedEventArgs(objFieldLayout))

            Dim ctlRows As New StackPanel()
            For Each objItem As Object In value
                Dim ctlRow As New StackPanel()
                ctlRow.Orientation = Orientation.Horizontal
                For Each objField As Field In objFieldLayout.Fields
                    ' The value is set before the style, so that a binding in the style reads it.
                    Dim ctlCell As New CellValuePresenter()
                    ctlCell.Value = CallByName(objItem, objField.Name, CallType.Get)
                    ctlCell.Style = objField.Settings.CellValuePresenterStyle
                    Call ctlRow.Children.Add(ctlCell)
                Next
                Call ctlRows.Children.Add(ctlRow)
            Next
            Content = ctlRows
        End Set
    End Property

End Class

''' <summary>
''' A cell of the grid, which shows its value.
''' </summary>
Public Class CellValuePresenter
    Inherits ContentControl

    Private m_objValue As Object

    Public Property Value() As Object
        Get
            Return m_objValue
        End Get
        Set(ByVal value As Object)
            m_objValue = value
            Content = value
        End Set
    End Property

End Class

Public Class FieldLayout

    Private m_aryFields As New List(Of Field)()
    Private m_objFieldSettings As New FieldSettings()

    Public ReadOnly Property Fields() As List(Of Field)
        Get
            Return m_aryFields
        End Get
    End Property

    Public ReadOnly Property FieldSettings() As FieldSettings
        Get
            Return m_objFieldSettings
        End Get
    End Property

End Class

Public Class Field

    Private m_strName As String
    Private m_objSettings As New FieldSettings()

    Public Property Name() As String
        Get
            Return m_strName
        End Get
        Set(ByVal value As String)
            m_strName = value
        End Set
    End Property

    Public ReadOnly Property Settings() As FieldSettings
        Get
            Return m_objSettings
        End Get
    End Property

End Class

Public Class FieldSettings

    Private m_bAllowEdit As Boolean?
    Private m_objCellValuePresenterStyle As Style

    Public Property AllowEdit() As Boolean?
        Get
            Return m_bAllowEdit
        End Get
        Set(ByVal value As Boolean?)
            m_bAllowEdit = value
        End Set
    End Property

    Public Property CellValuePresenterStyle() As Style
        Get
            Return m_objCellValuePresenterStyle
        End Get
        Set(ByVal value As Style)
            m_objCellValuePresenterStyle = value
        End Set
    End Property

End Class

Namespace Events

    Public Class FieldLayoutInitializedEventArgs
        Inherits EventArgs

        Private m_objFieldLayout As FieldLayout

        Public Sub New(ByVal i_objFieldLayout As FieldLayout)
            m_objFieldLayout = i_objFieldLayout
        End Sub

        Public ReadOnly Property FieldLayout() As FieldLayout
            Get
                Return m_objFieldLayout
            End Get
        End Property

    End Class

End Namespace
