''' <summary>Small setters for controls, dialogs and forms that the forms call by bare name.</summary>
Module ControlSetters
    ''' <summary>
    ''' One ToolTip is shared by every SetToolTips call, so setting a control's text again replaces
    ''' its earlier tip rather than adding a second.
    ''' </summary>
    Private ReadOnly _toolTip As New ToolTip()

    ''' <summary>
    ''' Late-bound: any object with a Focus method works, and one without it throws
    ''' MissingMemberException at run time. Only text boxes (TextBoxBase) also get their whole text
    ''' selected; other controls are just focused.
    ''' </summary>
    Public Sub SelectControlText(ByVal ctrl As Object)
        ctrl.Focus()
        If TypeOf ctrl Is TextBoxBase Then CType(ctrl, TextBoxBase).SelectAll()
    End Sub
    Public Sub SetEnable(ByVal ctrl As Object, ByVal enabled As Boolean)
        ctrl.Enabled = enabled
    End Sub
    Public Sub SetText(ByVal ctrl As Object, ByVal text As String)
        ctrl.Text = text
    End Sub
    Public Sub SetTag(ByVal ctrl As Object, ByVal tag As Object)
        ctrl.Tag = tag
    End Sub
    Public Function TagText(ByVal ctrl As Object) As String
        Return CStr(ctrl.Text)
    End Function
    Public Sub SetVisible(ByVal ctrl As Object, ByVal visible As Boolean)
        ctrl.Visible = visible
    End Sub
    ''' <summary>
    ''' An integer flag: any non-zero value shows the control, so -1 (VB True) and 1 both show it,
    ''' and only 0 hides it.
    ''' </summary>
    Public Sub VisibleControl(ByVal ctrl As Object, ByVal visible As Integer)
        ctrl.Visible = (visible <> 0)
    End Sub
    Public Sub web_SetVisible(ByVal ctrl As Object, ByVal visible As Boolean)
        ctrl.Visible = visible
    End Sub
    Public Sub SetLocation(ByVal ctrl As Object, ByVal location As Point)
        ctrl.Location = location
    End Sub
    Public Sub SetObjectName(ByVal ctrl As Object, ByVal name As String)
        ctrl.Name = name
    End Sub
    Public Sub SetName(ByVal item As Object, ByVal name As Object)
        item.Name = name
    End Sub
    ''' <summary>
    ''' This overload takes controls; the CommonDialog overload in the other part of the module does
    ''' nothing, since a dialog cannot hold a tool tip.
    ''' </summary>
    Public Sub SetToolTips(ByVal ctrl As Control, ByVal text As String)
        _toolTip.SetToolTip(ctrl, text)
    End Sub
    Public Sub SetVal(ByVal cell As Object, ByVal value As Object)
        cell.Value = value
    End Sub
    ''' <summary>
    ''' Uses the object's default indexer, so name may be a column name or an index, for example
    ''' into a row's Cells collection.
    ''' </summary>
    Public Function Wd(ByVal cells As Object, ByVal name As Object) As Object
        Return cells(name)
    End Function
    Public Sub SetWindowState(ByVal form As Form, ByVal state As FormWindowState)
        form.WindowState = state
    End Sub
    Public Sub SetDateTime(ByVal picker As DateTimePicker, ByVal value As Date)
        picker.Value = value
    End Sub
    ''' <summary>Day/month/year display as frm_Period's designer sets it; False shows the picker blank.</summary>
    Public Sub SetDateCustomFormat(ByVal picker As DateTimePicker, ByVal show As Boolean)
        ' CustomFormat is ignored unless Format is Custom, so the format is set first.
        picker.Format = DateTimePickerFormat.Custom
        ' A single space shows no date, while the picker still keeps its Value.
        picker.CustomFormat = If(show, "dd/MM/yyyy", " ")
    End Sub
    Public Sub SetDatesFormat(ByVal picker As DateTimePicker, ByVal show As Boolean)
        SetDateCustomFormat(picker, show)
    End Sub
    ''' <summary>
    ''' Recursion reaches every descendant when withChildren is True. When it is False, only this
    ''' node turns black.
    ''' </summary>
    Public Sub SetNodesTextColorToNormal(ByVal node As TreeGridNode, ByVal withChildren As Boolean)
        node.DefaultCellStyle.ForeColor = Color.Black
        If withChildren Then
            For Each child As TreeGridNode In node.Nodes
                SetNodesTextColorToNormal(child, True)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Contains compares with the items' Equals, so a value of another type (1 against "1") is not
    ''' found.
    ''' </summary>
    Public Function ValueExists(ByVal column As DataGridViewComboBoxColumn, ByVal value As Object) As Boolean
        Return column.Items.Contains(value)
    End Function
End Module
