Imports unvell.ReoGrid
Imports unvell.ReoGrid.CellTypes
Imports unvell.ReoGrid.Events

Namespace WebControlCS
    ''' <summary>A plain text cell: the grid edits it as usual (puts a cell back after a drop-down or calendar).</summary>
    Public Class TextBoxCell
        Inherits CellBody
    End Class

    ''' <summary>A drop-down list in a cell: a click opens the items, and the chosen one becomes the cell's data.</summary>
    Public Class ComboBoxCell
        Inherits CellBody

        Private ReadOnly m_Items As List(Of String)
        Private ReadOnly m_Width As Integer
        Private ReadOnly m_VisibleItems As Integer
        Private ReadOnly m_Sorted As Boolean

        ''' <param name="dropDownWidth">Width of the list in pixels (0: 200).</param>
        ''' <param name="visibleItems">Items shown without scrolling (0: 8).</param>
        Public Sub New(ByVal items As List(Of String), ByVal dropDownWidth As Integer, ByVal visibleItems As Integer, ByVal sorted As Boolean, ByVal cell As Cell)
            m_Items = If(items, New List(Of String))
            m_Width = dropDownWidth
            m_VisibleItems = visibleItems
            m_Sorted = sorted
            Me.Cell = cell
        End Sub

        Public Overrides Function OnMouseDown(ByVal e As CellMouseEventArgs) As Boolean
            Dim list As New ListBox With {.BorderStyle = BorderStyle.None, .Sorted = m_Sorted, .IntegralHeight = False}
            list.Items.AddRange(m_Items.ToArray())
            list.Width = If(m_Width > 0, m_Width, 200)
            list.Height = list.ItemHeight * Math.Max(1, Math.Min(list.Items.Count, If(m_VisibleItems > 0, m_VisibleItems, 8))) + 4
            Dim current As Integer = list.Items.IndexOf(Convert.ToString(Cell.Data))
            If current >= 0 Then list.SelectedIndex = current
            Dim drop As ToolStripDropDown = CellDropDown.Open(list)
            AddHandler list.Click, Sub()
                                       If list.SelectedItem IsNot Nothing Then Cell.Data = CStr(list.SelectedItem)
                                       drop.Close()
                                   End Sub
            Return True
        End Function
    End Class

    ''' <summary>A calendar in a cell: a click opens a month calendar, and the chosen day becomes the cell's data
    ''' as an XBRL date (yyyy-MM-dd).</summary>
    Public Class MonthCalendarCell
        Inherits CellBody

        Public Overrides Function OnMouseDown(ByVal e As CellMouseEventArgs) As Boolean
            Dim calendar As New MonthCalendar With {.MaxSelectionCount = 1}
            Dim shown As Date
            If Date.TryParse(Convert.ToString(Cell.Data), shown) Then calendar.SetDate(shown)
            Dim drop As ToolStripDropDown = CellDropDown.Open(calendar)
            AddHandler calendar.DateSelected, Sub(s, d)
                                                  Cell.Data = d.Start.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
                                                  drop.Close()
                                              End Sub
            Return True
        End Function
    End Class

    Friend Module CellDropDown
        ''' <summary>Shows the control in a drop-down under the mouse.</summary>
        Function Open(ByVal content As Control) As ToolStripDropDown
            Dim drop As New ToolStripDropDown With {.Padding = Padding.Empty}
            drop.Items.Add(New ToolStripControlHost(content) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False, .Size = content.Size})
            drop.Show(Cursor.Position)
            content.Focus()
            Return drop
        End Function
    End Module
End Namespace
