' Pops up a borderless editor that shows one input control for another form: a combo list, a date
' picker, or a panel with two text boxes. The edited value goes back through that form's
' Value_frmCtrl or Value_frmReo member. A caller runs SetCtrl with a control-type key, its own
' caller key (kept in m_frmType) and an optional DataTable. SetCtrl takes a snapshot of the
' caller's current value, then chooses and fills one control, and the event handlers write each
' selection or date change straight back to the caller. Enter and the close image write the
' snapshot back and close, Button1 rounds and writes the two text-box values, and FormClosing
' refocuses the caller and disposes this form. Which items appear depends on
' AppSettings.DefaultDateFormat and, for some types, on AppSettings.RowCount.
Imports App
Imports App.ManifestDataHolder
Imports App.ManifestKeyHolder

Public Class frm_ShowCtlr
    ''' <summary>
    ''' Key of the calling form, set by SetCtrl. Every handler switches on it to choose which form's
    ''' value member to read or write, and a key that matches no case makes those handlers do
    ''' nothing.
    ''' </summary>
    Private m_frmType As String
    ''' <summary>
    ''' Normalized control-type key stored by SetCtrl before any control is filled, so
    ''' ItemCombo_SelectedIndexChanged already sees it while the lists are built. KeyDown also reads
    ''' it to ignore Escape while the two-box panel is shown.
    ''' </summary>
    Private ctrlType As String
    ''' <summary>
    ''' Snapshot of the caller's value taken in SetCtrl and never updated afterwards. Enter and the
    ''' close image therefore write back this opening value, not later edits. It also seeds the date
    ''' picker, the combo text and txt_CurrYear, and it stays empty for callers the snapshot switch
    ''' does not list.
    ''' </summary>
    Private CurrYearValue As String = ""
    ''' <summary>
    ''' Second snapshot, read from Value_frmCtrlPrv only when the caller key is GetString2(425023).
    ''' It seeds txt_PrvYear and is written back by Enter for that caller alone.
    ''' </summary>
    Private PrevYearValue As String = ""
    Private ShowCurrentYear As Boolean = False

    ''' <summary>
    ''' Runs on every close path (Enter, Escape, the close image, Button1). It returns focus to the
    ''' caller form named by m_frmType and then disposes this form. The empty GetString2(576635)
    ''' case and callers with no case here, including GetString2(444046) and GetString2(510666), get
    ''' no focus call.
    ''' </summary>
    Private Sub frm_ShowCtlr_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case m_frmType
            Case GetString2(425023)
                ' The Boolean returned by Focus is only stored; nothing depends on whether the
                ' caller actually took focus.
                Dim focused As Boolean = frm_NewTagging1.Focus()
            Case GetString2(413357)
                Dim focused As Boolean = frm_FillTouple.Focus()
            Case GetString2(131601)
                Dim focused As Boolean = Frm_FillTypedTable.Focus()
            Case GetString2(388341)
                Dim focused As Boolean = Frm_Word.Focus()
            Case GetString2(576635)
        End Select
        ' Disposing inside FormClosing means an instance cannot be shown again after it closes, so
        ' each edit needs a new frm_ShowCtlr followed by a fresh SetCtrl call.
        Me.Dispose(True)
    End Sub

    ''' <summary>
    ''' Enter commits by writing CurrYearValue back to the caller, and also PrevYearValue for
    ''' GetString2(425023), then closing. CurrYearValue still holds the value captured in SetCtrl,
    ''' so this puts the opening value over anything the combo or date picker pushed in the
    ''' meantime. Escape closes without writing anything.
    ''' </summary>
    Private Sub frm_ShowCtlr_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            Select Case m_frmType
                Case GetString2(425023)
                    frm_NewTagging1.Value_frmCtrl = CurrYearValue
                    frm_NewTagging1.Value_frmCtrlPrv = PrevYearValue
                Case GetString2(413357)
                    frm_FillTouple.Value_frmCtrl = CurrYearValue
                Case GetString2(131601)
                    Frm_FillTypedTable.Value_frmCtrl = CurrYearValue
                Case GetString2(388341)
                    Frm_Word.Value_frmCtrl = CurrYearValue
                ' GetString2(581637) matches an empty case, so Enter only closes the form for that
                ' caller. GetString2(444046) and GetString2(576635) have no case at all and are
                ' likewise left as the handlers last set them.
                Case GetString2(581637)
                Case GetString2(510666)
                    ReoGridForm.Value_frmReo = CurrYearValue
            End Select
            ' Close triggers FormClosing, which disposes the form; Exit Sub then returns at once
            ' so nothing below runs against the disposed instance.
            Me.Close()
            Exit Sub
        End If
        ' While the two-box panel of type GetString2(129509) is shown, Escape is ignored, and the
        ' panel can be left only through Enter, the close image or Button1. The And here is not
        ' short-circuiting, so both comparisons are always evaluated.
        If e.KeyCode = Keys.Escape And ctrlType <> GetString2(129509) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Puts the form on top, removes its border, centres it and starts Timer1. The timer's first
    ''' tick clears TopMost again, so the form is forced above other windows only briefly after it
    ''' opens.
    ''' </summary>
    Private Sub frm_ShowCtlr_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Timer1.Enabled = True
        Visible = True
        Dim focused As Boolean = Me.Focus()
        TopMost = True
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        WindowState = FormWindowState.Normal
        ' PictureBox1 serves as the close control; clicking it runs PictureBox1_Click, which
        ' restores the snapshot and closes.
        PictureBox1.Image = ImageResources.close_1
    End Sub

    ''' <summary>
    ''' Prepares the form for one edit, and must run before the user interacts, since every handler
    ''' relies on m_frmType and ctrlType set here. It normalizes type, hides all three editors and
    ''' snapshots the caller's value. It then picks one of three case tables by
    ''' AppSettings.DefaultDateFormat and reveals the combo, the date picker or the two-box panel.
    ''' dt is needed only by the lookup types, which loop over its rows. A Nothing dt there, like
    ''' any other failure, is caught and shown in a message box, leaving the form partly prepared.
    ''' </summary>
    Public Sub SetCtrl(ByVal type As String, ByVal FrmType As String, Optional ByVal dt As DataTable = Nothing)
        Try
            ' type is normalized once here. Cases written as TextNormalizer.NormalizeKey(key)
            ' compare normalized forms, while cases written with a bare GetString2 key match only
            ' when that key already equals the normalized input.
            type = TextNormalizer.Normalize(type)
            ' Clears the TopMost that Load sets; if Load has already run, this ends the on-top
            ' state before Timer1 does.
            Me.TopMost = False
            m_frmType = FrmType
            ctrlType = type
            ' All three editors start hidden and each case reveals only the one it needs. The
            ' common block after each table makes the combo visible for any type except the date
            ' and two-box types, even when no case matched.
            DatePicker.Visible = False
            ItemCombo.Visible = False
            GroupBox1.Visible = False

            ' Reads the caller's current value so it can be shown and later restored.
            ' GetString2(581637) matches an empty case, and unlisted callers such as
            ' GetString2(576635) leave CurrYearValue empty. For a date type, an empty snapshot
            ' means a fresh date is pushed to the caller instead of the old one being shown.
            Select Case m_frmType
                Case GetString2(425023)
                    CurrYearValue = frm_NewTagging1.Value_frmCtrl
                    PrevYearValue = frm_NewTagging1.Value_frmCtrlPrv
                Case GetString2(413357)
                    CurrYearValue = frm_FillTouple.Value_frmCtrl
                Case GetString2(581637)
                Case GetString2(131601)
                    CurrYearValue = Frm_FillTypedTable.Value_frmCtrl
                Case GetString2(388341)
                    CurrYearValue = Frm_Word.Value_frmCtrl
                Case GetString2(444046)
                    CurrYearValue = Frm_spreadbalancesheet.Value_frmCtrl
                Case GetString2(510666)
                    CurrYearValue = ReoGridForm.Value_frmReo
            End Select

            ' Three similar case tables follow, chosen by AppSettings.DefaultDateFormat. An exact
            ' match with GetString2(42025) selects this first table. Otherwise, a setting whose
            ' Val reaches GetConstant(512228) selects the second, and anything else falls to the
            ' third. The same type key can produce different items in each table, so changing one
            ' list usually means checking the matching case in the other two.
            If AppSettings.DefaultDateFormat = GetString2(42025) Then
                Select Case type
                    ' Fixed lists clear the combo and add the shared leading GetString2(410777)
                    ' entry before the type's own choices. Clearing first matters because the
                    ' combo otherwise keeps whatever items it already held. In this table this
                    ' type ends with GetString2(581664), whereas the other two tables end it with
                    ' GetString2(583043).
                    Case GetString2(132732)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(218516))
                        ItemCombo.Items.Add(GetString2(581664))
                    ' This list is identical in all three tables.
                    Case GetString2(132763)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(115540))
                        ItemCombo.Items.Add(GetString2(111703))
                    ' Five choices after the leading entry, identical in all three tables.
                    Case GetString2(132972)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(581715))
                        ItemCombo.Items.Add(GetString2(581766))
                        ItemCombo.Items.Add(GetString2(581775))
                        ItemCombo.Items.Add(GetString2(581784))
                        ItemCombo.Items.Add(GetString2(581795))
                    ' This type and the next one, along with GetString2(132701) and
                    ' GetString2(133941), appear only in this first table. Under the other two
                    ' settings they match nothing and fall through to whatever the combo already
                    ' holds.
                    Case GetString2(133861)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(76340))
                        ItemCombo.Items.Add(GetString2(106123))
                    Case GetString2(133904)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(106317))
                        ItemCombo.Items.Add(GetString2(581814))
                    ' Shows the date picker in a custom format. An existing value is parsed into
                    ' the picker through its Text property, and text that cannot be parsed throws
                    ' into the Catch message box. With no existing value, the picker's current
                    ' date is pushed to the caller at once, so closing without touching the picker
                    ' still leaves a date in the caller.
                    Case GetString2(133362)
                        DatePicker.Format = DateTimePickerFormat.Custom
                        DatePicker.CustomFormat = GetString2(124384)
                        DatePicker.Visible = True
                        If CurrYearValue <> "" Then
                            ' If the parsed date differs from the picker's current value,
                            ' DatePicker_ValueChanged fires and rewrites the caller's value in its
                            ' own day, month, year composition instead of the text as given.
                            DatePicker.Text = CurrYearValue
                        Else
                            ' ToShortDateString follows the current culture, while
                            ' DatePicker_ValueChanged builds a fixed composition. A caller can
                            ' therefore receive either form, depending on whether the user moved
                            ' the date.
                            Select Case m_frmType
                                Case GetString2(425023)
                                    frm_NewTagging1.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                Case GetString2(413357)
                                    frm_FillTouple.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                ' GetString2(581911) shares the typed-table target. Only this
                                ' first table gives that caller an initial date; in the second
                                ' table it matches no case.
                                Case GetString2(581911), GetString2(131601)
                                    Frm_FillTypedTable.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                Case GetString2(388341)
                                    ' Frm_Word alone gets year, month and day joined by
                                    ' GetString2(6934), each part formatted through
                                    ' CDbl(...).ToString with a format key. This is the same
                                    ' year-first order DatePicker_ValueChanged uses for it.
                                    Frm_Word.Value_frmCtrl = CDbl(DatePicker.Value.Year).ToString(GetString2(150231)) & GetString2(6934) &
                                        CDbl(DatePicker.Value.Month).ToString(GetString2(150242)) & GetString2(6934) &
                                        CDbl(DatePicker.Value.Day).ToString(GetString2(150242))
                                Case GetString2(444046)
                                    Frm_spreadbalancesheet.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                Case GetString2(581637)
                                Case GetString2(510666)
                                    ReoGridForm.Value_frmReo = DatePicker.Value.ToShortDateString()
                            End Select
                        End If
                    ' Lookup list built from dt: a leading GetString2(581940) entry, then column
                    ' GetString2(102132) of every row in row order. An empty table yields just the
                    ' leading entry.
                    Case GetString2(119540)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(581940))
                        ItemCombo.FormattingEnabled = True
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ItemCombo.Items.Add(dt.Rows(i)(GetString2(102132)))
                        Next
                        ' Selecting index 0 fires ItemCombo_SelectedIndexChanged, which pushes the
                        ' leading entry's text into the caller. The common block then resets the
                        ' index to -1, which writes nothing, and the last statement of SetCtrl
                        ' sets the combo text to CurrYearValue.
                        ItemCombo.SelectedIndex = 0
                    ' Same row loop with leading entry GetString2(582004) and column
                    ' GetString2(131780), but with no initial selection, so filling the list
                    ' writes nothing to the caller. Only this table has this type.
                    Case GetString2(581975)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(582004))
                        ItemCombo.FormattingEnabled = True
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ItemCombo.Items.Add(dt.Rows(i)(GetString2(131780)))
                        Next
                    ' Ten choices after the leading entry; the third table builds this type the
                    ' same way. The second table can swap in a different set depending on
                    ' AppSettings.RowCount.
                    Case GetString2(132163)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(582033))
                        ItemCombo.Items.Add(GetString2(582064))
                        ItemCombo.Items.Add(GetString2(582113))
                        ItemCombo.Items.Add(GetString2(582150))
                        ItemCombo.Items.Add(GetString2(582201))
                        ItemCombo.Items.Add(GetString2(582220))
                        ItemCombo.Items.Add(GetString2(582247))
                        ItemCombo.Items.Add(GetString2(582296))
                        ItemCombo.Items.Add(GetString2(582371))
                        ItemCombo.Items.Add(GetString2(419711))
                    ' This type's list varies by table. The third table shares these entries but
                    ' has GetString2(590748) where this one has GetString2(582689), and the second
                    ' table uses a shorter, different set.
                    Case GetString2(132548)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(582627))
                        ItemCombo.Items.Add(GetString2(582658))
                        ItemCombo.Items.Add(GetString2(582689))
                        ItemCombo.Items.Add(GetString2(582716))
                        ItemCombo.Items.Add(GetString2(582741))
                    ' The next four fixed lists are identical in all three tables.
                    Case GetString2(129668)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(19952))
                        ItemCombo.Items.Add(GetString2(109278))
                    Case GetString2(132630)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(582766))
                        ItemCombo.Items.Add(GetString2(582783))
                    Case GetString2(132653)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(107292))
                        ItemCombo.Items.Add(GetString2(107313))
                    Case GetString2(132682)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(241028))
                        ItemCombo.Items.Add(GetString2(241041))
                    Case GetString2(132701)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(582796))
                        ItemCombo.Items.Add(GetString2(582853))
                        ItemCombo.Items.Add(GetString2(582912))
                    ' Two-value editor: shows GroupBox1 with txt_CurrYear and txt_PrvYear seeded
                    ' from the snapshots and focuses the first box. Nothing reaches the caller
                    ' until Button1 or Enter. Only GetString2(425023) supplies a previous value,
                    ' so txt_PrvYear starts empty for other callers.
                    Case GetString2(129509)
                        ShowCurrentYear = True
                        GroupBox1.Visible = True
                        txt_CurrYear.Text = CurrYearValue
                        txt_PrvYear.Text = PrevYearValue
                        Dim focused As Boolean = txt_CurrYear.Focus()
                    Case GetString2(133941)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(582965))
                        ItemCombo.Items.Add(GetString2(583002))
                End Select
                ' Every type other than the date and the two-box panel ends with the visible
                ' combo. Resetting SelectedIndex to -1 clears any selection made while filling.
                ' DropDown style keeps the text editable, but only choosing an item writes to the
                ' caller; none of these handlers read free-typed text.
                If type <> GetString2(133362) And type <> GetString2(129509) Then
                    ItemCombo.Visible = True
                    ItemCombo.Refresh()
                    ItemCombo.SelectedIndex = -1
                    ItemCombo.DropDownStyle = ComboBoxStyle.DropDown
                End If

            ElseIf Val(AppSettings.DefaultDateFormat) >= GetConstant(512228) Then
                ' Second table, the widest of the three. Many of its cases compare against
                ' TextNormalizer.NormalizeKey of a key so they match the normalized type, and
                ' several lists change with AppSettings.RowCount.
                Select Case type
                    ' Ends with GetString2(583043), like the third table but unlike the first.
                    Case GetString2(132732)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(218516))
                        ItemCombo.Items.Add(GetString2(583043))
                    ' Lookup variant with no initial selection: leading GetString2(582004), then
                    ' column GetString2(131944) from each row of dt. dt must not be Nothing for
                    ' this type.
                    Case TextNormalizer.NormalizeKey(GetString2(131723))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(582004))
                        ItemCombo.FormattingEnabled = True
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ItemCombo.Items.Add(dt.Rows(i)(GetString2(131944)))
                        Next
                    ' Same shape as the case above, reading column GetString2(131780) instead.
                    Case TextNormalizer.NormalizeKey(GetString2(131888))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(582004))
                        ItemCombo.FormattingEnabled = True
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ItemCombo.Items.Add(dt.Rows(i)(GetString2(131780)))
                        Next
                    ' From here to the date case, most lists are shared unchanged with the third
                    ' table; the first table has none of the normalized-key cases.
                    Case TextNormalizer.NormalizeKey(GetString2(132581))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583096))
                        ItemCombo.Items.Add(GetString2(583105))
                    Case GetString2(132763)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(115540))
                        ItemCombo.Items.Add(GetString2(111703))
                    Case TextNormalizer.NormalizeKey(GetString2(132810))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583124))
                        ItemCombo.Items.Add(GetString2(583151))
                    Case TextNormalizer.NormalizeKey(GetString2(132855))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583162))
                        ItemCombo.Items.Add(GetString2(583213))
                        ItemCombo.Items.Add(GetString2(583272))
                    Case TextNormalizer.NormalizeKey(GetString2(132892))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583327))
                        ItemCombo.Items.Add(GetString2(583348))
                    Case TextNormalizer.NormalizeKey(GetString2(132927))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(108167))
                        ItemCombo.Items.Add(GetString2(108174))
                        ItemCombo.Items.Add(GetString2(115567))
                        ItemCombo.Items.Add(GetString2(583375))
                    ' Same entries as the case above minus GetString2(115567).
                    Case TextNormalizer.NormalizeKey(GetString2(388371))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(108167))
                        ItemCombo.Items.Add(GetString2(108174))
                        ItemCombo.Items.Add(GetString2(583375))
                    ' Five choices, identical to the first table's list for this type.
                    Case GetString2(132972)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(581715))
                        ItemCombo.Items.Add(GetString2(581766))
                        ItemCombo.Items.Add(GetString2(581775))
                        ItemCombo.Items.Add(GetString2(581784))
                        ItemCombo.Items.Add(GetString2(581795))
                    Case TextNormalizer.NormalizeKey(GetString2(132997))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583406))
                        ItemCombo.Items.Add(GetString2(583441))
                        ItemCombo.Items.Add(GetString2(583478))
                    Case TextNormalizer.NormalizeKey(GetString2(133044))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583509))
                        ItemCombo.Items.Add(GetString2(583520))
                        ItemCombo.Items.Add(GetString2(583573))
                        ItemCombo.Items.Add(GetString2(419711))
                    ' This list and the next share their first twelve choices after the leading
                    ' entry and differ only in the last: GetString2(584564) here,
                    ' GetString2(584623) in the next case.
                    Case TextNormalizer.NormalizeKey(GetString2(133091))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583602))
                        ItemCombo.Items.Add(GetString2(583695))
                        ItemCombo.Items.Add(GetString2(583786))
                        ItemCombo.Items.Add(GetString2(583897))
                        ItemCombo.Items.Add(GetString2(583988))
                        ItemCombo.Items.Add(GetString2(584077))
                        ItemCombo.Items.Add(GetString2(584186))
                        ItemCombo.Items.Add(GetString2(584277))
                        ItemCombo.Items.Add(GetString2(584346))
                        ItemCombo.Items.Add(GetString2(584401))
                        ItemCombo.Items.Add(GetString2(584466))
                        ItemCombo.Items.Add(GetString2(584505))
                        ItemCombo.Items.Add(GetString2(584564))
                    Case TextNormalizer.NormalizeKey(GetString2(133146))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583602))
                        ItemCombo.Items.Add(GetString2(583695))
                        ItemCombo.Items.Add(GetString2(583786))
                        ItemCombo.Items.Add(GetString2(583897))
                        ItemCombo.Items.Add(GetString2(583988))
                        ItemCombo.Items.Add(GetString2(584077))
                        ItemCombo.Items.Add(GetString2(584186))
                        ItemCombo.Items.Add(GetString2(584277))
                        ItemCombo.Items.Add(GetString2(584346))
                        ItemCombo.Items.Add(GetString2(584401))
                        ItemCombo.Items.Add(GetString2(584466))
                        ItemCombo.Items.Add(GetString2(584505))
                        ItemCombo.Items.Add(GetString2(584623))
                    Case TextNormalizer.NormalizeKey(GetString2(133195))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(584674))
                        ItemCombo.Items.Add(GetString2(584709))
                    Case TextNormalizer.NormalizeKey(GetString2(133252))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(13191))
                        ItemCombo.Items.Add(GetString2(584744))
                    ' Same date handling as the first table, except that GetString2(581911) has no
                    ' case here. That caller gets no initial date under this setting when its
                    ' snapshot is empty.
                    Case GetString2(133362)
                        DatePicker.Format = DateTimePickerFormat.Custom
                        DatePicker.CustomFormat = GetString2(124384)
                        DatePicker.Visible = True
                        If CurrYearValue <> "" Then
                            DatePicker.Text = CurrYearValue
                        Else
                            Select Case m_frmType
                                Case GetString2(425023)
                                    frm_NewTagging1.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                Case GetString2(413357)
                                    frm_FillTouple.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                Case GetString2(131601)
                                    Frm_FillTypedTable.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                Case GetString2(388341)
                                    Frm_Word.Value_frmCtrl = CDbl(DatePicker.Value.Year).ToString(GetString2(150231)) & GetString2(6934) &
                                        CDbl(DatePicker.Value.Month).ToString(GetString2(150242)) & GetString2(6934) &
                                        CDbl(DatePicker.Value.Day).ToString(GetString2(150242))
                                Case GetString2(581637)
                                Case GetString2(444046)
                                    Frm_spreadbalancesheet.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                Case GetString2(510666)
                                    ReoGridForm.Value_frmReo = DatePicker.Value.ToShortDateString()
                            End Select
                        End If
                    ' Same lookup as in the first table: index 0 is selected, and so pushed to the
                    ' caller, before the common block resets the selection.
                    Case GetString2(119540)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(581940))
                        ItemCombo.FormattingEnabled = True
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ItemCombo.Items.Add(dt.Rows(i)(GetString2(102132)))
                        Next
                        ItemCombo.SelectedIndex = 0
                    ' Only under this setting does the list depend on AppSettings.RowCount.
                    Case GetString2(132163)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ' When AppSettings.RowCount equals GetInt(512432), a different, partly
                        ' overlapping set of twelve choices is used; otherwise the list equals the
                        ' first and third tables' list for this type.
                        If AppSettings.RowCount = GetInt(512432) Then
                            ItemCombo.Items.Add(GetString2(584825))
                            ItemCombo.Items.Add(GetString2(584874))
                            ItemCombo.Items.Add(GetString2(584955))
                            ItemCombo.Items.Add(GetString2(585076))
                            ItemCombo.Items.Add(GetString2(585250))
                            ItemCombo.Items.Add(GetString2(585546))
                            ItemCombo.Items.Add(GetString2(585894))
                            ItemCombo.Items.Add(GetString2(582033))
                            ItemCombo.Items.Add(GetString2(582113))
                            ItemCombo.Items.Add(GetString2(586082))
                            ItemCombo.Items.Add(GetString2(582150))
                            ItemCombo.Items.Add(GetString2(586117))
                        Else
                            ItemCombo.Items.Add(GetString2(582033))
                            ItemCombo.Items.Add(GetString2(582064))
                            ItemCombo.Items.Add(GetString2(582113))
                            ItemCombo.Items.Add(GetString2(582150))
                            ItemCombo.Items.Add(GetString2(582201))
                            ItemCombo.Items.Add(GetString2(582220))
                            ItemCombo.Items.Add(GetString2(582247))
                            ItemCombo.Items.Add(GetString2(582296))
                            ItemCombo.Items.Add(GetString2(582371))
                            ItemCombo.Items.Add(GetString2(419711))
                        End If
                    ' Same entries as the non-RowCount branch of the case above, reached through a
                    ' normalized key. Only this table has this type.
                    Case TextNormalizer.NormalizeKey(GetString2(132295))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(582033))
                        ItemCombo.Items.Add(GetString2(582064))
                        ItemCombo.Items.Add(GetString2(582113))
                        ItemCombo.Items.Add(GetString2(582150))
                        ItemCombo.Items.Add(GetString2(582201))
                        ItemCombo.Items.Add(GetString2(582220))
                        ItemCombo.Items.Add(GetString2(582247))
                        ItemCombo.Items.Add(GetString2(582296))
                        ItemCombo.Items.Add(GetString2(582371))
                        ItemCombo.Items.Add(GetString2(419711))
                    ' Three choices here, against five in the first and third tables.
                    Case GetString2(132548)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(586395))
                        ItemCombo.Items.Add(GetString2(586428))
                        ItemCombo.Items.Add(GetString2(586463))
                    Case GetString2(129668)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(19952))
                        ItemCombo.Items.Add(GetString2(109278))
                    Case GetString2(132630)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(582766))
                        ItemCombo.Items.Add(GetString2(582783))
                    Case GetString2(132653)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(107292))
                        ItemCombo.Items.Add(GetString2(107313))
                    Case GetString2(132682)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(241028))
                        ItemCombo.Items.Add(GetString2(241041))
                    ' This type and the three normalized-key cases after it appear in this table
                    ' and the third with the same entries.
                    Case GetString2(134244)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583327))
                        ItemCombo.Items.Add(GetString2(586522))
                    Case TextNormalizer.NormalizeKey(GetString2(133978))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(107571))
                        ItemCombo.Items.Add(GetString2(586573))
                        ItemCombo.Items.Add(GetString2(586592))
                    Case TextNormalizer.NormalizeKey(GetString2(134003))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(586643))
                        ItemCombo.Items.Add(GetString2(586658))
                        ItemCombo.Items.Add(GetString2(586679))
                    Case TextNormalizer.NormalizeKey(GetString2(134026))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(116883))
                        ItemCombo.Items.Add(GetString2(586702))
                        ItemCombo.Items.Add(GetString2(586737))
                        ItemCombo.Items.Add(GetString2(586774))
                        ItemCombo.Items.Add(GetString2(586807))
                        ItemCombo.Items.Add(GetString2(586842))
                        ItemCombo.Items.Add(GetString2(586883))
                        ItemCombo.Items.Add(GetString2(586926))
                    ' AppSettings.RowCount equal to GetInt(512480) selects a four-entry set.
                    ' Otherwise the three-entry set is used, which is what the third table always
                    ' shows.
                    Case TextNormalizer.NormalizeKey(GetString2(134075))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        If AppSettings.RowCount = GetInt(512480) Then
                            ItemCombo.Items.Add(GetString2(587001))
                            ItemCombo.Items.Add(GetString2(587040))
                            ItemCombo.Items.Add(GetString2(587165))
                            ItemCombo.Items.Add(GetString2(587465))
                        Else
                            ItemCombo.Items.Add(GetString2(587520))
                            ItemCombo.Items.Add(GetString2(587533))
                            ItemCombo.Items.Add(GetString2(587576))
                        End If
                    ' Twelve choices after the leading entry; this type and the two long lists
                    ' below exist only in this table.
                    Case TextNormalizer.NormalizeKey(GetString2(134209))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(587593))
                        ItemCombo.Items.Add(GetString2(587716))
                        ItemCombo.Items.Add(GetString2(587821))
                        ItemCombo.Items.Add(GetString2(587902))
                        ItemCombo.Items.Add(GetString2(588034))
                        ItemCombo.Items.Add(GetString2(588105))
                        ItemCombo.Items.Add(GetString2(588168))
                        ItemCombo.Items.Add(GetString2(588239))
                        ItemCombo.Items.Add(GetString2(588316))
                        ItemCombo.Items.Add(GetString2(588379))
                        ItemCombo.Items.Add(GetString2(588426))
                        ItemCombo.Items.Add(GetString2(419711))
                    ' The eight base choices are always added. AppSettings.RowCount equal to
                    ' GetInt(512492) appends five more, which the third table never does.
                    Case TextNormalizer.NormalizeKey(GetString2(134104))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(89634))
                        ItemCombo.Items.Add(GetString2(6059))
                        ItemCombo.Items.Add(GetString2(89669))
                        ItemCombo.Items.Add(GetString2(89710))
                        ItemCombo.Items.Add(GetString2(89767))
                        ItemCombo.Items.Add(GetString2(89782))
                        ItemCombo.Items.Add(GetString2(89789))
                        ItemCombo.Items.Add(GetString2(89824))
                        If AppSettings.RowCount = GetInt(512492) Then
                            ItemCombo.Items.Add(GetString2(88652))
                            ItemCombo.Items.Add(GetString2(588479))
                            ItemCombo.Items.Add(GetString2(588512))
                            ItemCombo.Items.Add(GetString2(588549))
                            ItemCombo.Items.Add(GetString2(588588))
                        End If
                    ' A fixed list of thirty-seven choices after the leading entry.
                    Case TextNormalizer.NormalizeKey(GetString2(134161))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(588661))
                        ItemCombo.Items.Add(GetString2(588690))
                        ItemCombo.Items.Add(GetString2(588725))
                        ItemCombo.Items.Add(GetString2(588736))
                        ItemCombo.Items.Add(GetString2(588747))
                        ItemCombo.Items.Add(GetString2(588772))
                        ItemCombo.Items.Add(GetString2(588779))
                        ItemCombo.Items.Add(GetString2(588794))
                        ItemCombo.Items.Add(GetString2(588809))
                        ItemCombo.Items.Add(GetString2(588842))
                        ItemCombo.Items.Add(GetString2(588877))
                        ItemCombo.Items.Add(GetString2(588896))
                        ItemCombo.Items.Add(GetString2(588915))
                        ItemCombo.Items.Add(GetString2(588928))
                        ItemCombo.Items.Add(GetString2(588957))
                        ItemCombo.Items.Add(GetString2(588980))
                        ItemCombo.Items.Add(GetString2(588995))
                        ItemCombo.Items.Add(GetString2(589014))
                        ItemCombo.Items.Add(GetString2(589029))
                        ItemCombo.Items.Add(GetString2(589046))
                        ItemCombo.Items.Add(GetString2(589059))
                        ItemCombo.Items.Add(GetString2(589072))
                        ItemCombo.Items.Add(GetString2(589091))
                        ItemCombo.Items.Add(GetString2(589104))
                        ItemCombo.Items.Add(GetString2(589125))
                        ItemCombo.Items.Add(GetString2(589144))
                        ItemCombo.Items.Add(GetString2(589159))
                        ItemCombo.Items.Add(GetString2(589186))
                        ItemCombo.Items.Add(GetString2(589209))
                        ItemCombo.Items.Add(GetString2(589232))
                        ItemCombo.Items.Add(GetString2(589285))
                        ItemCombo.Items.Add(GetString2(589306))
                        ItemCombo.Items.Add(GetString2(589351))
                        ItemCombo.Items.Add(GetString2(589378))
                        ItemCombo.Items.Add(GetString2(589401))
                        ItemCombo.Items.Add(GetString2(589424))
                        ItemCombo.Items.Add(GetString2(589445))
                    ' A fixed list of twenty-eight choices after the leading entry.
                    Case TextNormalizer.NormalizeKey(GetString2(134176))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(589464))
                        ItemCombo.Items.Add(GetString2(589523))
                        ItemCombo.Items.Add(GetString2(589546))
                        ItemCombo.Items.Add(GetString2(589567))
                        ItemCombo.Items.Add(GetString2(589604))
                        ItemCombo.Items.Add(GetString2(589643))
                        ItemCombo.Items.Add(GetString2(589662))
                        ItemCombo.Items.Add(GetString2(589697))
                        ItemCombo.Items.Add(GetString2(589732))
                        ItemCombo.Items.Add(GetString2(589795))
                        ItemCombo.Items.Add(GetString2(589850))
                        ItemCombo.Items.Add(GetString2(589881))
                        ItemCombo.Items.Add(GetString2(589916))
                        ItemCombo.Items.Add(GetString2(589993))
                        ItemCombo.Items.Add(GetString2(590034))
                        ItemCombo.Items.Add(GetString2(590083))
                        ItemCombo.Items.Add(GetString2(590140))
                        ItemCombo.Items.Add(GetString2(590169))
                        ItemCombo.Items.Add(GetString2(590196))
                        ItemCombo.Items.Add(GetString2(590263))
                        ItemCombo.Items.Add(GetString2(590296))
                        ItemCombo.Items.Add(GetString2(590327))
                        ItemCombo.Items.Add(GetString2(590420))
                        ItemCombo.Items.Add(GetString2(590473))
                        ItemCombo.Items.Add(GetString2(590548))
                        ItemCombo.Items.Add(GetString2(590609))
                        ItemCombo.Items.Add(GetString2(590652))
                        ItemCombo.Items.Add(GetString2(590705))
                    ' Same two-box panel as in the first table, with identical seeding and focus.
                    Case GetString2(129509)
                        ShowCurrentYear = True
                        GroupBox1.Visible = True
                        txt_CurrYear.Text = CurrYearValue
                        txt_PrvYear.Text = PrevYearValue
                        Dim focused As Boolean = txt_CurrYear.Focus()
                End Select
                ' Same closing step as after the first table: any type except the date and two-box
                ' types gets the editable combo with no selection.
                If type <> GetString2(133362) And type <> GetString2(129509) Then
                    ItemCombo.Visible = True
                    ItemCombo.Refresh()
                    ItemCombo.SelectedIndex = -1
                    ItemCombo.DropDownStyle = ComboBoxStyle.DropDown
                End If

            Else
                ' Third table, used when DefaultDateFormat neither equals the first key nor
                ' reaches GetConstant(512228) through Val. It mostly repeats the second table
                ' without the RowCount variants and adds Frm_ErrReport to the initial date
                ' write-back.
                Select Case type
                    Case GetString2(132732)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(218516))
                        ItemCombo.Items.Add(GetString2(583043))
                    ' Same normalized-key lookups as the second table, reading columns
                    ' GetString2(131944) and GetString2(131780) from dt.
                    Case TextNormalizer.NormalizeKey(GetString2(131723))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(582004))
                        ItemCombo.FormattingEnabled = True
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ItemCombo.Items.Add(dt.Rows(i)(GetString2(131944)))
                        Next
                    Case TextNormalizer.NormalizeKey(GetString2(131888))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(582004))
                        ItemCombo.FormattingEnabled = True
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ItemCombo.Items.Add(dt.Rows(i)(GetString2(131780)))
                        Next
                    Case TextNormalizer.NormalizeKey(GetString2(132581))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583096))
                        ItemCombo.Items.Add(GetString2(583105))
                    Case GetString2(132763)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(115540))
                        ItemCombo.Items.Add(GetString2(111703))
                    Case TextNormalizer.NormalizeKey(GetString2(132810))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583124))
                        ItemCombo.Items.Add(GetString2(583151))
                    Case TextNormalizer.NormalizeKey(GetString2(132855))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583162))
                        ItemCombo.Items.Add(GetString2(583213))
                        ItemCombo.Items.Add(GetString2(583272))
                    Case TextNormalizer.NormalizeKey(GetString2(132892))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583327))
                        ItemCombo.Items.Add(GetString2(583348))
                    Case TextNormalizer.NormalizeKey(GetString2(132927))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(108167))
                        ItemCombo.Items.Add(GetString2(108174))
                        ItemCombo.Items.Add(GetString2(115567))
                        ItemCombo.Items.Add(GetString2(583375))
                    Case TextNormalizer.NormalizeKey(GetString2(388371))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(108167))
                        ItemCombo.Items.Add(GetString2(108174))
                        ItemCombo.Items.Add(GetString2(583375))
                    Case GetString2(132972)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(581715))
                        ItemCombo.Items.Add(GetString2(581766))
                        ItemCombo.Items.Add(GetString2(581775))
                        ItemCombo.Items.Add(GetString2(581784))
                        ItemCombo.Items.Add(GetString2(581795))
                    Case TextNormalizer.NormalizeKey(GetString2(132997))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583406))
                        ItemCombo.Items.Add(GetString2(583441))
                        ItemCombo.Items.Add(GetString2(583478))
                    Case TextNormalizer.NormalizeKey(GetString2(133044))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583509))
                        ItemCombo.Items.Add(GetString2(583520))
                        ItemCombo.Items.Add(GetString2(583573))
                        ItemCombo.Items.Add(GetString2(419711))
                    Case TextNormalizer.NormalizeKey(GetString2(133091))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583602))
                        ItemCombo.Items.Add(GetString2(583695))
                        ItemCombo.Items.Add(GetString2(583786))
                        ItemCombo.Items.Add(GetString2(583897))
                        ItemCombo.Items.Add(GetString2(583988))
                        ItemCombo.Items.Add(GetString2(584077))
                        ItemCombo.Items.Add(GetString2(584186))
                        ItemCombo.Items.Add(GetString2(584277))
                        ItemCombo.Items.Add(GetString2(584346))
                        ItemCombo.Items.Add(GetString2(584401))
                        ItemCombo.Items.Add(GetString2(584466))
                        ItemCombo.Items.Add(GetString2(584505))
                        ItemCombo.Items.Add(GetString2(584564))
                    Case TextNormalizer.NormalizeKey(GetString2(133146))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583602))
                        ItemCombo.Items.Add(GetString2(583695))
                        ItemCombo.Items.Add(GetString2(583786))
                        ItemCombo.Items.Add(GetString2(583897))
                        ItemCombo.Items.Add(GetString2(583988))
                        ItemCombo.Items.Add(GetString2(584077))
                        ItemCombo.Items.Add(GetString2(584186))
                        ItemCombo.Items.Add(GetString2(584277))
                        ItemCombo.Items.Add(GetString2(584346))
                        ItemCombo.Items.Add(GetString2(584401))
                        ItemCombo.Items.Add(GetString2(584466))
                        ItemCombo.Items.Add(GetString2(584505))
                        ItemCombo.Items.Add(GetString2(584623))
                    Case TextNormalizer.NormalizeKey(GetString2(133195))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(584674))
                        ItemCombo.Items.Add(GetString2(584709))
                    Case TextNormalizer.NormalizeKey(GetString2(133252))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(13191))
                        ItemCombo.Items.Add(GetString2(584744))
                    ' Only this table writes an initial date to Frm_ErrReport for
                    ' GetString2(576635). The snapshot switch never reads that caller, so its
                    ' CurrYearValue is always empty and the initial date is always pushed.
                    Case GetString2(133362)
                        DatePicker.Format = DateTimePickerFormat.Custom
                        DatePicker.CustomFormat = GetString2(124384)
                        DatePicker.Visible = True
                        If CurrYearValue <> "" Then
                            DatePicker.Text = CurrYearValue
                        Else
                            Select Case m_frmType
                                Case GetString2(425023)
                                    frm_NewTagging1.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                Case GetString2(413357)
                                    frm_FillTouple.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                Case GetString2(131601)
                                    Frm_FillTypedTable.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                Case GetString2(388341)
                                    Frm_Word.Value_frmCtrl = CDbl(DatePicker.Value.Year).ToString(GetString2(150231)) & GetString2(6934) &
                                        CDbl(DatePicker.Value.Month).ToString(GetString2(150242)) & GetString2(6934) &
                                        CDbl(DatePicker.Value.Day).ToString(GetString2(150242))
                                Case GetString2(581637)
                                Case GetString2(444046)
                                    Frm_spreadbalancesheet.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                Case GetString2(576635)
                                    Frm_ErrReport.Value_frmCtrl = DatePicker.Value.ToShortDateString()
                                Case GetString2(510666)
                                    ReoGridForm.Value_frmReo = DatePicker.Value.ToShortDateString()
                            End Select
                        End If
                    ' Same lookup with index 0 preselected, and so pushed to the caller, as in the
                    ' other two tables.
                    Case GetString2(119540)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(581940))
                        ItemCombo.FormattingEnabled = True
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ItemCombo.Items.Add(dt.Rows(i)(GetString2(102132)))
                        Next
                        ItemCombo.SelectedIndex = 0
                    ' Matches the first table's ten-choice list with no RowCount dependence.
                    Case GetString2(132163)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(582033))
                        ItemCombo.Items.Add(GetString2(582064))
                        ItemCombo.Items.Add(GetString2(582113))
                        ItemCombo.Items.Add(GetString2(582150))
                        ItemCombo.Items.Add(GetString2(582201))
                        ItemCombo.Items.Add(GetString2(582220))
                        ItemCombo.Items.Add(GetString2(582247))
                        ItemCombo.Items.Add(GetString2(582296))
                        ItemCombo.Items.Add(GetString2(582371))
                        ItemCombo.Items.Add(GetString2(419711))
                    ' Differs from the first table only in its fourth entry, GetString2(590748)
                    ' instead of GetString2(582689).
                    Case GetString2(132548)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(582627))
                        ItemCombo.Items.Add(GetString2(582658))
                        ItemCombo.Items.Add(GetString2(590748))
                        ItemCombo.Items.Add(GetString2(582716))
                        ItemCombo.Items.Add(GetString2(582741))
                    Case GetString2(129668)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(19952))
                        ItemCombo.Items.Add(GetString2(109278))
                    Case GetString2(132630)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(582766))
                        ItemCombo.Items.Add(GetString2(582783))
                    Case GetString2(132653)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(107292))
                        ItemCombo.Items.Add(GetString2(107313))
                    Case GetString2(132682)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(241028))
                        ItemCombo.Items.Add(GetString2(241041))
                    ' From here to the two-box case the lists match the second table, except where
                    ' noted.
                    Case GetString2(134244)
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(583327))
                        ItemCombo.Items.Add(GetString2(586522))
                    Case TextNormalizer.NormalizeKey(GetString2(133978))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(107571))
                        ItemCombo.Items.Add(GetString2(586573))
                        ItemCombo.Items.Add(GetString2(586592))
                    Case TextNormalizer.NormalizeKey(GetString2(134003))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(586643))
                        ItemCombo.Items.Add(GetString2(586658))
                        ItemCombo.Items.Add(GetString2(586679))
                    Case TextNormalizer.NormalizeKey(GetString2(134026))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(116883))
                        ItemCombo.Items.Add(GetString2(586702))
                        ItemCombo.Items.Add(GetString2(586737))
                        ItemCombo.Items.Add(GetString2(586774))
                        ItemCombo.Items.Add(GetString2(586807))
                        ItemCombo.Items.Add(GetString2(586842))
                        ItemCombo.Items.Add(GetString2(586883))
                        ItemCombo.Items.Add(GetString2(586926))
                    ' Always the three-entry set, with no RowCount choice.
                    Case TextNormalizer.NormalizeKey(GetString2(134075))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(587520))
                        ItemCombo.Items.Add(GetString2(587533))
                        ItemCombo.Items.Add(GetString2(587576))
                    ' Only the eight base choices; the RowCount extension from the second table is
                    ' absent.
                    Case TextNormalizer.NormalizeKey(GetString2(134104))
                        ItemCombo.Items.Clear()
                        ItemCombo.Items.Add(GetString2(410777))
                        ItemCombo.Items.Add(GetString2(89634))
                        ItemCombo.Items.Add(GetString2(6059))
                        ItemCombo.Items.Add(GetString2(89669))
                        ItemCombo.Items.Add(GetString2(89710))
                        ItemCombo.Items.Add(GetString2(89767))
                        ItemCombo.Items.Add(GetString2(89782))
                        ItemCombo.Items.Add(GetString2(89789))
                        ItemCombo.Items.Add(GetString2(89824))
                    ' Same two-box panel as in the other tables.
                    Case GetString2(129509)
                        ShowCurrentYear = True
                        GroupBox1.Visible = True
                        txt_CurrYear.Text = CurrYearValue
                        txt_PrvYear.Text = PrevYearValue
                        Dim focused As Boolean = txt_CurrYear.Focus()
                End Select
                ' Same closing step for the combo as in the other two tables.
                If type <> GetString2(133362) And type <> GetString2(129509) Then
                    ItemCombo.Visible = True
                    ItemCombo.Refresh()
                    ItemCombo.SelectedIndex = -1
                    ItemCombo.DropDownStyle = ComboBoxStyle.DropDown
                End If
            End If
            ' Runs for every type, so the combo text holds the snapshot even when the combo stays
            ' hidden behind the date picker or the panel.
            ItemCombo.Text = CurrYearValue
        Catch ex As Exception
            ' Any failure while preparing, such as a Nothing dt or an unparsable date, is only
            ' shown as a message. The form stays as far as preparation got, and the caller
            ' receives no signal, since SetCtrl returns nothing.
            Dim result As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Pushes every date change straight to the caller, so the caller already holds the new date
    ''' before the form closes. Enter and the close image then overwrite it with CurrYearValue for
    ''' the callers they list. Most callers get day, month and year joined by GetString2(134306),
    ''' with parts formatted from Double via the keys GetString2(150242) and GetString2(150231).
    ''' Frm_Word gets a year-first form joined by GetString2(6934). Exceptions are swallowed
    ''' silently.
    ''' </summary>
    Private Sub DatePicker_ValueChanged(sender As Object, e As EventArgs) Handles DatePicker.ValueChanged
        Try
            Select Case m_frmType
                Case GetString2(425023)
                    frm_NewTagging1.Value_frmCtrl = CDbl(DatePicker.Value.Day).ToString(GetString2(150242)) & GetString2(134306) &
                        CDbl(DatePicker.Value.Month).ToString(GetString2(150242)) & GetString2(134306) &
                        CDbl(DatePicker.Value.Year).ToString(GetString2(150231))
                Case GetString2(413357)
                    frm_FillTouple.Value_frmCtrl = CDbl(DatePicker.Value.Day).ToString(GetString2(150242)) & GetString2(134306) &
                        CDbl(DatePicker.Value.Month).ToString(GetString2(150242)) & GetString2(134306) &
                        CDbl(DatePicker.Value.Year).ToString(GetString2(150231))
                Case GetString2(131601)
                    Frm_FillTypedTable.Value_frmCtrl = CDbl(DatePicker.Value.Day).ToString(GetString2(150242)) & GetString2(134306) &
                        CDbl(DatePicker.Value.Month).ToString(GetString2(150242)) & GetString2(134306) &
                        CDbl(DatePicker.Value.Year).ToString(GetString2(150231))
                Case GetString2(388341)
                    Frm_Word.Value_frmCtrl = CDbl(DatePicker.Value.Year).ToString(GetString2(150231)) & GetString2(6934) &
                        CDbl(DatePicker.Value.Month).ToString(GetString2(150242)) & GetString2(6934) &
                        CDbl(DatePicker.Value.Day).ToString(GetString2(150242))
                ' GetString2(581637) is matched and ignored, so no date reaches that caller.
                Case GetString2(581637)
                Case GetString2(444046)
                    Frm_spreadbalancesheet.Value_frmCtrl = CDbl(DatePicker.Value.Day).ToString(GetString2(150242)) & GetString2(134306) &
                        CDbl(DatePicker.Value.Month).ToString(GetString2(150242)) & GetString2(134306) &
                        CDbl(DatePicker.Value.Year).ToString(GetString2(150231))
                ' Frm_ErrReport receives date changes here under any DefaultDateFormat, although
                ' only the third table gives it an initial date.
                Case GetString2(576635)
                    Frm_ErrReport.Value_frmCtrl = CDbl(DatePicker.Value.Day).ToString(GetString2(150242)) & GetString2(134306) &
                        CDbl(DatePicker.Value.Month).ToString(GetString2(150242)) & GetString2(134306) &
                        CDbl(DatePicker.Value.Year).ToString(GetString2(150231))
                Case GetString2(510666)
                    ReoGridForm.Value_frmReo = CDbl(DatePicker.Value.Day).ToString(GetString2(150242)) & GetString2(134306) &
                        CDbl(DatePicker.Value.Month).ToString(GetString2(150242)) & GetString2(134306) &
                        CDbl(DatePicker.Value.Year).ToString(GetString2(150231))
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes the text of the selected item to the caller whenever an item is selected. Both
    ''' branches assign the same targets, so the ctrlType test does not change the result. Setting
    ''' the index to -1 in SetCtrl writes nothing, and GetString2(581637) has no case here and
    ''' receives nothing.
    ''' </summary>
    Private Sub ItemCombo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ItemCombo.SelectedIndexChanged
        If ctrlType = GetString2(119540) And ItemCombo.SelectedIndex > -1 Then
            Select Case m_frmType
                Case GetString2(425023)
                    frm_NewTagging1.Value_frmCtrl = ItemCombo.Text
                Case GetString2(413357)
                    frm_FillTouple.Value_frmCtrl = ItemCombo.Text
                Case GetString2(131601)
                    Frm_FillTypedTable.Value_frmCtrl = ItemCombo.Text
                Case GetString2(388341)
                    Frm_Word.Value_frmCtrl = ItemCombo.Text
                Case GetString2(444046)
                    Frm_spreadbalancesheet.Value_frmCtrl = ItemCombo.Text
                Case GetString2(576635)
                    Frm_ErrReport.Value_frmCtrl = ItemCombo.Text
                Case GetString2(510666)
                    ReoGridForm.Value_frmReo = ItemCombo.Text
            End Select
        ElseIf ItemCombo.SelectedIndex > -1 Then
            Select Case m_frmType
                Case GetString2(425023)
                    frm_NewTagging1.Value_frmCtrl = ItemCombo.Text
                Case GetString2(413357)
                    frm_FillTouple.Value_frmCtrl = ItemCombo.Text
                Case GetString2(131601)
                    Frm_FillTypedTable.Value_frmCtrl = ItemCombo.Text
                Case GetString2(388341)
                    Frm_Word.Value_frmCtrl = ItemCombo.Text
                Case GetString2(444046)
                    Frm_spreadbalancesheet.Value_frmCtrl = ItemCombo.Text
                Case GetString2(576635)
                    Frm_ErrReport.Value_frmCtrl = ItemCombo.Text
                Case GetString2(510666)
                    ReoGridForm.Value_frmReo = ItemCombo.Text
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The close image acts as cancel: it writes the snapshot from SetCtrl back to the caller,
    ''' undoing anything the combo or picker pushed, and closes. Only Value_frmCtrl is restored, not
    ''' Value_frmCtrlPrv. Callers with no case here, such as GetString2(576635), keep whatever was
    ''' pushed.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        Select Case m_frmType
            Case GetString2(425023)
                frm_NewTagging1.Value_frmCtrl = CurrYearValue
            Case GetString2(413357)
                frm_FillTouple.Value_frmCtrl = CurrYearValue
            Case GetString2(131601)
                Frm_FillTypedTable.Value_frmCtrl = CurrYearValue
            Case GetString2(388341)
                Frm_Word.Value_frmCtrl = CurrYearValue
            Case GetString2(581637)
            Case GetString2(444046)
                Frm_spreadbalancesheet.Value_frmCtrl = CurrYearValue
            Case GetString2(510666)
                ReoGridForm.Value_frmReo = CurrYearValue
        End Select
        Me.Close()
    End Sub

    ''' <summary>
    ''' One-shot timer: it disables itself on its first tick, so the TopMost set in Load lasts only
    ''' one interval.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        TopMost = False
    End Sub

    ''' <summary>
    ''' Only copies the key code into a local; typing in this box has no effect beyond editing its
    ''' text.
    ''' </summary>
    Private Sub txt_CurrYear_KeyUp(sender As Object, e As KeyEventArgs) Handles txt_CurrYear.KeyUp
        Dim KeyCode As Keys = e.KeyCode
    End Sub

    ''' <summary>
    ''' Rounds a numeric string half away from zero, either to a whole number or to thousandths.
    ''' When AppSettings.ItemCount equals GetInt(513140) or GetInt(513144) it rounds to a whole
    ''' number; otherwise it scales by 1000, rounds, and scales back. Rounding splits the text at
    ''' the first GetString2(3022) marker. Val of the part before it is the whole part, and Val of
    ''' the part from the marker onward is compared with 0.5.
    ''' </summary>
    Private Function GetDoubleValue(ByVal str As String) As Double
        Dim result As Double
        If AppSettings.ItemCount = GetInt(513140) Or AppSettings.ItemCount = GetInt(513144) Then
            ' Text without the marker is returned as Val reads it, with no rounding step.
            If str.Contains(GetString2(3022)) Then
                If Val(str) >= 0 Then
                    ' Example: a head reading 12 with a tail reading 0.5 or more gives 13, while a
                    ' tail reading 0.49 gives 12.
                    If Val(str.Substring(str.IndexOf(GetString2(3022)))) >= 0.5 Then
                        result = Val(str.Substring(0, str.IndexOf(GetString2(3022)))) + 1
                    Else
                        result = Val(str.Substring(0, str.IndexOf(GetString2(3022))))
                    End If
                ElseIf Val(str.Substring(str.IndexOf(GetString2(3022)))) >= 0.5 Then
                    result = Val(str.Substring(0, str.IndexOf(GetString2(3022)))) - 1
                Else
                    result = Val(str.Substring(0, str.IndexOf(GetString2(3022))))
                End If
            Else
                result = Val(str)
            End If
        Else
            ' Scaling by 1000 lets the same whole-number rounding act at the third place. Example:
            ' a scaled value whose head reads 1234 and whose tail reads 0.6 gives (1234 + 1) /
            ' 1000 = 1.235.
            str = CStr(Val(str) * 1000)
            If str.Contains(GetString2(3022)) Then
                If Val(str) >= 0 Then
                    If Val(str.Substring(str.IndexOf(GetString2(3022)))) >= 0.5 Then
                        result = (Val(str.Substring(0, str.IndexOf(GetString2(3022)))) + 1) / 1000
                    Else
                        result = Val(str.Substring(0, str.IndexOf(GetString2(3022)))) / 1000
                    End If
                ElseIf Val(str.Substring(str.IndexOf(GetString2(3022)))) >= 0.5 Then
                    result = (Val(str.Substring(0, str.IndexOf(GetString2(3022)))) - 1) / 1000
                Else
                    result = Val(str.Substring(0, str.IndexOf(GetString2(3022)))) / 1000
                End If
            Else
                ' With no marker in the scaled text, the scaled value is read whole and divided
                ' back by 1000.
                result = Val(str) / 1000
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Only copies the key code into a local; typing here changes nothing but the text.
    ''' </summary>
    Private Sub txt_PrvYear_KeyUp(sender As Object, e As KeyEventArgs) Handles txt_PrvYear.KeyUp
        Dim KeyCode As Keys = e.KeyCode
    End Sub

    ''' <summary>
    ''' Commits the two-box panel. Each box is read with Val, so text that is not a number becomes
    ''' 0, then rounded by GetDoubleValue and shown back in its box. The rounded values go to
    ''' frm_NewTagging1's current and previous values whatever m_frmType holds, and the form then
    ''' closes.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        txt_CurrYear.Text = GetDoubleValue(CStr(Val(txt_CurrYear.Text))).ToString()
        ' Reads the box just rewritten above, so the value written is the displayed figure passed
        ' through GetDoubleValue a second time.
        frm_NewTagging1.Value_frmCtrl = GetDoubleValue(CStr(Val(txt_CurrYear.Text))).ToString()

        ' The previous-year box follows the same two steps and is written to Value_frmCtrlPrv.
        txt_PrvYear.Text = GetDoubleValue(CStr(Val(txt_PrvYear.Text))).ToString()
        frm_NewTagging1.Value_frmCtrlPrv = GetDoubleValue(CStr(Val(txt_PrvYear.Text))).ToString()

        ' Closing runs FormClosing, which refocuses the caller only when m_frmType names one of
        ' the forms listed there.
        Me.Close()
    End Sub
End Class
