Namespace GenericDataGridView
    ''' <summary>
    ''' The suite's grid: it can show the rows of DataColumnsTable (only the DataColumns named,
    ''' when some are), and with ChangeEscape the Escape key undoes the edit of the current cell.
    ''' </summary>
    Public Class GenericDataGridView
        Inherits DataGridView

        Private m_Table As DataTable
        Private m_Columns As String()

        Public Sub New()
        End Sub

        ''' <summary>As the designers build it, joined to the form's components.</summary>
        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container?.Add(Me)
        End Sub

        Public Property ChangeEscape As Boolean
        ''' <summary>The connection the grid's data came from; kept for the caller.</summary>
        Public Property DataConnection As Object

        Public Property DataColumns As String()
            Get
                Return m_Columns
            End Get
            Set(ByVal value As String())
                m_Columns = value
                Bind()
            End Set
        End Property

        Public Property DataColumnsTable As DataTable
            Get
                Return m_Table
            End Get
            Set(ByVal value As DataTable)
                m_Table = value
                Bind()
            End Set
        End Property

        Private Sub Bind()
            If m_Table Is Nothing Then Return
            Me.DataSource = If(m_Columns Is Nothing OrElse m_Columns.Length = 0, m_Table, m_Table.DefaultView.ToTable(False, m_Columns))
        End Sub

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If ChangeEscape AndAlso keyData = Keys.Escape AndAlso Me.IsCurrentCellInEditMode Then
                Me.CancelEdit()
                Me.EndEdit()
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function
    End Class
End Namespace
