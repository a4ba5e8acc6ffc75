' Provides a ReoGrid cell body for an outline row that can fold away the rows beneath it. The
' constructor records the label, the indent and the number of child rows. A mouse press inside a
' small handle area flips IsCollapsed and hides or shows exactly ChildrenCount rows directly below
' the owning cell. It then asks the worksheet to repaint.
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Events
Imports unvell.ReoGrid.CellTypes

Public Class TreeNodeCell
    Inherits CellBody

#Region "Constructor"

    Public Sub New(ByVal text As String, ByVal indent As Integer, ByVal childrenCount As Integer)
        Me.Text = text
        Me.Indent = indent
        Me.ChildrenCount = childrenCount
    End Sub

#End Region

#Region "Children"

    Public Property IsCollapsed() As Boolean
        Get
            Return m_IsCollapsed
        End Get
        Set(ByVal value As Boolean)
            m_IsCollapsed = value
        End Set
    End Property
    Private m_IsCollapsed As Boolean

    Public Property ChildrenCount() As Integer
        Get
            Return m_ChildrenCount
        End Get
        Set(ByVal value As Integer)
            m_ChildrenCount = value
        End Set
    End Property
    Private m_ChildrenCount As Integer

    Public Property Indent() As Integer
        Get
            Return m_Indent
        End Get
        Set(ByVal value As Integer)
            m_Indent = value
        End Set
    End Property
    Private m_Indent As Integer

    Public Property Text() As String
        Get
            Return m_Text
        End Get
        Set(ByVal value As String)
            m_Text = value
        End Set
    End Property
    Private m_Text As String

#End Region

#Region "Paint & Region"

    ''' <summary>
    ''' Handle area in cell-relative pixels: Contains accepts x from 15 to 20 and y from 5 to 10, so
    ''' a press at (17, 8) toggles while one at (22, 8) does not.
    ''' </summary>
    Private collapseHandleRegion As New Rectangle(15, 5, 6, 6)


    Public Overrides Function OnMouseDown(ByVal e As CellMouseEventArgs) As Boolean

        If collapseHandleRegion.Contains(CType(e.RelativePosition, Point)) Then
            Me.IsCollapsed = (Me.IsCollapsed <> True)
            If Me.IsCollapsed Then
                Me.OnCollapse()
            Else
                Me.OnExpand()
            End If

            e.Cell.Worksheet.RequestInvalidate()

            ' Returning True marks the press as handled; presses outside the handle return False.
            Return True
        End If

        Return False
    End Function

    Protected Overridable Sub OnCollapse()
        ' For a cell on row 4 with ChildrenCount 3, this hides rows 5 through 7; rows further down
        ' are untouched.
        Me.Cell.Worksheet.HideRows(Me.Cell.Row + 1, Me.ChildrenCount)
    End Sub

    Protected Overridable Sub OnExpand()
        Me.Cell.Worksheet.ShowRows(Me.Cell.Row + 1, Me.ChildrenCount)
    End Sub

#End Region

End Class
