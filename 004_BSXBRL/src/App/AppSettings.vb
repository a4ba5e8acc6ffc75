' Holds the application's global state as public fields of one module, which the forms read and
' write directly instead of passing values around. Numeric fields start from GetInt or GetConstant
' lookups by number, and text fields from GetString2 lookups, all run once as the module
' initializes. Every Boolean is an integer lookup compared with zero, so any nonzero value means
' True. Path fields join looked-up text with AppPaths2.GetAppPath(). Fields with no initializer
' stay Nothing, zero or False until other code assigns them, and LogError is the only method.
Imports BSXBRL
Imports App.ManifestKeyHolder
Imports App.ManifestDataHolder

Namespace Global.App
    ''' <summary>
    ''' Module members are shared, so each field has one process-wide value that any form can
    ''' change; a later reader sees the last write, not the initial lookup.
    ''' </summary>
    Module AppSettings
        ''' <summary>
        ''' No initializer, so this stays Nothing until a form assigns a grid; reading members of it
        ''' before then throws NullReferenceException.
        ''' </summary>
        Public TreeGrid As AdvancedDataGridView.TreeGridView
        Public ColumnWidthMin As Integer = GetInt(196912)
        Public ColumnWidthMax As Integer = GetInt(196916)
        ''' <summary>
        ''' The lookup's integer is turned into a Boolean by "&lt;&gt; 0", so 0 gives False and any
        ''' other value, such as 1 or -1, gives True; the other flag fields below follow the same
        ''' rule.
        ''' </summary>
        Public ShowGridLines As Boolean = GetInt(196920) <> 0
        Public AllowSorting As Boolean = GetInt(196924) <> 0
        Public AllowResize As Boolean = GetInt(196928) <> 0
        ''' <summary>
        ''' Double settings come from GetConstant rather than GetInt, so they can hold fractional
        ''' values.
        ''' </summary>
        Public ZoomFactor As Double = GetConstant(196932)
        Public ScaleFactor As Double = GetConstant(196940)
        Public RowHeight As Integer = GetInt(196948)
        Public RowPadding As Integer = GetInt(196952)
        Public LastFolderPath As String = ""
        Public PageSize As Integer = GetInt(196956)
        Public PatchSize As Double = GetConstant(196960)
        Public IsPrintPreview As Boolean = GetInt(196968) <> 0
        Public ReportTitle As String = ""
        Public ReportSubtitle As String = ""
        ''' <summary>
        ''' Built in three parts: looked-up text, then the application path, then more looked-up
        ''' text; the path is read once at initialization, so later changes to it are not reflected
        ''' here.
        ''' </summary>
        Public ReportFolder As String = GetString2(57823) & AppPaths2.GetAppPath() & GetString2(95705)
        ''' <summary>
        ''' ReportFileName and ReportBackupName are built from the same three parts, so both start
        ''' equal until one is reassigned; OnConfirmImport and ReOpenExcel append further text to
        ''' ReportFileName when opening connections.
        ''' </summary>
        Public ReportFileName As String = GetString2(57823) & AppPaths2.GetAppPath() & GetString2(101818)
        Public ReportBackupName As String = GetString2(57823) & AppPaths2.GetAppPath() & GetString2(101818)
        Public ShowToolbar As Boolean = GetInt(196972) <> 0
        Public ThemeIndex As Integer = GetInt(196976)
        ''' <summary>
        ''' CType from Integer to an enum does no range check, so a looked-up number that matches no
        ''' ThemeType member still converts and is stored as is.
        ''' </summary>
        Public ActiveTheme As FormResizer.ThemeType = CType(GetInt(196980), FormResizer.ThemeType)
        ''' <summary>
        ''' RunBackup creates and shows a new wait form here before its remote call and closes it
        ''' after the reply, replacing any earlier reference.
        ''' </summary>
        Public WaitForm As frm_wait
        Public UserName As String = ""
        Public ServerName As String = ""
        Public DatabaseName As String = ""
        ''' <summary>
        ''' Unlike the report paths, this one starts with the application path and appends a single
        ''' looked-up string.
        ''' </summary>
        Public ConnectionString As String = AppPaths2.GetAppPath() & GetString2(349735)
        Public SessionTimeout As Integer = GetInt(196984)
        ''' <summary>
        ''' A Theme instance is created at initialization, so this field is never Nothing unless
        ''' reassigned.
        ''' </summary>
        Public CurrentTheme As New BSXBRL.Theme
        Public MaxRetries As Integer = GetInt(196988)
        Public IsLoggedIn As Boolean = GetInt(196992) <> 0
        Public IsOffline As Boolean = GetInt(196996) <> 0
        ''' <summary>
        ''' The remote calls in frm_Main are given this field, and a non-empty value after a call is
        ''' treated there as failure; RunBackup and OnConfirmImport show it to the user in that
        ''' case.
        ''' </summary>
        Public LastMessage As String = ""
        Public HasUnsavedChanges As Boolean = GetInt(197000) <> 0
        ''' <summary>
        ''' Collection and table fields declared without New stay Nothing until a form creates or
        ''' assigns them.
        ''' </summary>
        Public PendingItems As ArrayList
        Public ResultTable As DataTable
        Public SelectedCode As String = ""
        Public SelectedName As String = ""
        Public IsReadOnly As Boolean = GetInt(197004) <> 0
        Public SelectedNode As AdvancedDataGridView.TreeGridNode
        Public ExportPath As String = ""
        Public ImportPath As String = ""
        Public DefaultDateFormat As String = GetString2(108612)
        Public DefaultNumberFormat As String = GetString2(42025)
        Public DefaultCurrencyFormat As String = GetString2(349754)
        Public FontSize As Integer = GetInt(197008)
        Public FontWeight As Integer = GetInt(197012)
        Public LineSpacing As Integer = GetInt(197016)
        Public IndentLevel As Integer = GetInt(197020)
        Public TabWidth As Integer = GetInt(197024)
        Public LeftMargin As Double = GetConstant(197028)
        Public RightMargin As Double = GetConstant(197036)
        Public IsDirty As Boolean = GetInt(197044) <> 0
        Public FilterText As String = ""
        Public IsExpanded As Boolean = GetInt(197048) <> 0
        Public ItemCount As Integer = GetInt(197052)
        Public LookupTable As Hashtable
        Public WindowX As Integer = GetInt(197056)
        Public WindowY As Integer = GetInt(197060)
        Public WindowWidth As Integer = GetInt(197064)
        Public WindowHeight As Integer = GetInt(197068)
        Public ScrollOffsetX As Integer = GetInt(197072)
        Public ScrollOffsetY As Integer = GetInt(197076)
        Public HeaderText As String = ""
        Public FooterText As String = ""
        Public CaptionText As String = ""
        Public PageNumber As Integer = GetInt(197080)
        Public TotalPages As Integer = GetInt(197084)
        Public CopyCount As Integer = GetInt(197088)
        Public SelectedIndex As Integer = GetInt(197092)
        Public SearchText As String = ""
        Public SortColumn As String = ""
        Public GroupColumn As String = ""
        Public StatusText As String = ""
        Public ErrorText As String = ""
        ''' <summary>
        ''' SettingsMap is created at initialization; the other Hashtable fields in this module are
        ''' declared without New and stay Nothing until assigned.
        ''' </summary>
        Public SettingsMap As Hashtable = New Hashtable()
        Public RetryCount As Integer = GetInt(197096)
        Public InputFile As String = ""
        Public OutputFile As String = ""
        Public TemplateName As String = ""
        Public DecimalPlaces As Integer = GetInt(197100)
        Public IsAutoSave As Boolean = GetInt(197104) <> 0
        Public IsSilentMode As Boolean = GetInt(197108) <> 0
        Public ReportData As DataSet
        Public IsLocked As Boolean = GetInt(197112) <> 0
        ''' <summary>
        ''' Created at initialization, like CurrentTheme, so the tooltip object exists before any
        ''' form uses it.
        ''' </summary>
        Public HelpTooltip As New BSXBRL.webtooltip
        Public HelpText As String = ""
        ''' <summary>
        ''' This string has no initializer, so it starts as Nothing rather than "". The VB =
        ''' operator treats Nothing as equal to "", but calling a String method on it throws.
        ''' </summary>
        Public LinkUrl As String
        Public ShowTooltips As Boolean = GetInt(197116) <> 0
        Public UseCache As Boolean = GetInt(197120) <> 0
        Public CachePath As String = ""
        Public LogPath As String = GetString2(349763)
        Public LogLevel As Integer = GetInt(197124)
        Public BatchSize As Integer = GetInt(197128)
        Public QueueLength As Integer = GetInt(197132)

        Public PreviousValue As String = String.Empty
        Public NextValue As String = String.Empty
        Public OffsetTop As Integer = GetInt(197136)
        Public OffsetLeft As Integer = GetInt(197140)
        Public OffsetBottom As Integer = GetInt(197144)
        Public IsVisibleGrid As Boolean = GetInt(197148) <> 0
        Public Prefix As String = String.Empty
        Public Suffix As String = String.Empty
        Public Separator As String = String.Empty
        Public Label As String = String.Empty
        Public Placeholder As String = String.Empty
        Public Tag As String = String.Empty
        Public MinWidth As Integer = GetInt(197152)
        Public MinHeight As Integer = GetInt(197156)
        Public MaxHeight As Integer = GetInt(197160)

        Public MinScale As Double = GetConstant(197164)
        Public MaxScale As Double = GetConstant(197172)
        Public StepScale As Double = GetConstant(197180)
        Public Opacity As Double = GetConstant(197188)
        Public Brightness As Double = GetConstant(197196)
        Public Contrast As Double = GetConstant(197204)
        Public Gamma As Double = GetConstant(197212)
        Public StartRow As Integer = GetInt(197220)
        Public EndRow As Integer = GetInt(197224)

        Public StartColumn As Integer = GetInt(197228)
        Public EndColumn As Integer = GetInt(197232)
        Public VisibleRows As Integer = GetInt(197236)
        Public VisibleColumns As Integer = GetInt(197240)
        Public FrozenColumns As Integer = GetInt(197244)

        Public ReportKey As String = GetString2(349774)
        Public ProfileName As String = ""
        Public GroupName As String = ""

        Public TimeoutSeconds As Integer = GetInt(197248)

        Public AccountCode As String = ""
        Public YearFilter As Integer = GetInt(197252)
        Public MonthFilter As Integer = GetInt(197256)
        Public DayFilter As Integer = GetInt(197260)
        Public HourFilter As Integer = GetInt(197264)
        Public ModuleName As String = GetString2(8475)
        Public PriorityLevel As Integer = GetInt(197268)

        Public CategoryName As String = ""
        Public ProviderName As String = GetString2(42057)
        Public ArchiveData As DataSet
        Public SourceName As String = ""
        Public TargetName As String = ""
        Public ViewName As String = GetString2(37706)

        Public ColumnMap As Hashtable
        Public RowMap As Hashtable

        Public NoteText As String = ""
        Public Rate As Double = GetConstant(197272)
        Public Precision As Integer = GetInt(197280)

        Public IsEnabled As Boolean = GetInt(197284) <> 0
        Public Version As String = ""

        Public IsConnected As Boolean = GetInt(197288) <> 0

        Public CacheData As DataSet
        Public ImageUrl As String = ""
        Public IconName As String = ""
        Public OptionsMap As Hashtable
        Public ShowHeaders As Boolean = GetInt(197292) <> 0
        Public ShowFooters As Boolean = GetInt(197296) <> 0
        Public ShowBorders As Boolean = GetInt(197300) <> 0

        Public BorderStyle As String = ""
        Public IsCompact As Boolean = GetInt(197304) <> 0

        Public ColorName As String = ""
        Public Zoom As Integer = GetInt(197308)
        Public IsHighlighted As Boolean = GetInt(197312) <> 0
        Public Language As String = ""
        Public Culture As String = ""

        Public RowCount As Integer = GetInt(197316)

        Public FilterMap As Hashtable
        ''' <summary>
        ''' The key used here is the same one OnShowAllYearsCheck compares against, so that check
        ''' passes until something assigns a different value to Encoding.
        ''' </summary>
        Public Encoding As String = GetString2(75928)
        Public ColumnCount As Integer = GetInt(197320)
        Public IsPrinting As Boolean = GetInt(197324) <> 0
        Public Watermark As String = ""
        Public OutputFolder As String = GetString2(12221)

        Public HtmlPreview As BSXBRL.frm_HTML
        Public IsPreviewOpen As Boolean = GetInt(197328) <> 0

        Public DraftData As DataSet

        Public ExportData As DataSet
        Public ImportData As DataSet

        ''' <summary>
        ''' OnTimerTick only takes its offline branch when this value is 0.
        ''' </summary>
        Public ExportFormat As Integer = GetInt(197332)

        Public ImportFormat As String = ""

        Public ShowPrintDialog As Boolean = GetInt(197336) <> 0
        Public ShowSaveDialog As Boolean = GetInt(197340) <> 0
        Public ConfirmClose As Boolean = GetInt(197344) <> 0

        Public SummaryTable As DataTable
        Public DetailTable As DataTable
        Public ReportSnapshot As DataSet
        Public AllowEdit As Boolean = GetInt(197348) <> 0
        ''' <summary>
        ''' AllowDelete, AllowInsert, ShowRowNumbers and ShowGroupHeaders must all be False for
        ''' OnTimerTick to call ShowPreviousYear.
        ''' </summary>
        Public AllowDelete As Boolean = GetInt(197352) <> 0
        Public AllowInsert As Boolean = GetInt(197356) <> 0
        Public ShowRowNumbers As Boolean = GetInt(197360) <> 0
        Public ShowGroupHeaders As Boolean = GetInt(197364) <> 0

        Public ShowSummary As Boolean = GetInt(197368) <> 0
        Public StatusMessage As String = ""
        ''' <summary>
        ''' OnTimerTick acts only while this is True and sets it from a lookup on its first pass, so
        ''' each pass through that handler needs it set again.
        ''' </summary>
        Public IsRefreshing As Boolean = GetInt(197372) <> 0

        Public RefreshInterval As Integer = GetInt(197376)

            ' ---- Added: state and names the forms read and write (empty until set) ----
        Public ConnectionStatus As String = "", Connection As String = "", CompanyId As String = "", SourcePath As String = ""
        ''' <summary>
        ''' These Integer fields have no initializer and start at 0.
        ''' </summary>
        Public Original As Integer, Current As Integer, ReportType As Integer, Decompressdimentaion As Integer
        Public ReportKind As String = "", CompanyName2 As String = "", ElapsedSeconds As String = "", EmptyText As String = ""
        ''' <summary>
        ''' SaveFlag starts False and the strings on this line start as "".
        ''' </summary>
        Public Edition As String = "", ReportPath As String = "", SaveFlag As Boolean
        ''' <summary>
        ''' The update-size and version fields start at zero in their own numeric types (Double,
        ''' Single, Long).
        ''' </summary>
        Public LiveUpdateVersion As Double, LiveUpdateBuild As Single, LiveUpdateSize As Long, UpdateSize As Single
        Public DBN_EVOWEB As String = "", EVO_SYSCODE As String = "", USER_ID As String = "", gv_passwd As String = ""
        Public TBL4 As String = "", SECVAL As String = "", SECVAL1 As String = "", SECVAL2 As String = "", SECVAL3 As String = "", SECVAL4 As String = "", SECVAL5 As String = "", SECVAL6 As String = ""
        Public COLUMNNAME7 As String = "", COLUMNNAME10 As String = "", HeadColA As String = "", LvlRound As String = ""
        Public Add1 As String = "", Add2 As String = "", Add3 As String = "", Add4 As String = "", Add5 As String = "", Add6 As String = "", Add7 As String = ""
        Public CmpnyNme As String = "", Cinno As String = "", Pan As String = "", CcDocClr As String = "", IcDocClr As String = "", CashFDocClr As String = "", AsType As String = ""
        Public CoInd As String = "", SchIII As String = "", Standalone As String = "", Consolidated As String = "", ConsDocContent As String = "", DesDefPresentationCurr As String = ""
        Public CoverName As String = "", CnstrtsDs As String = "", CnstrtsSdln As String = "", CnstrtsCons As String = "", NameOfASIRistText As String = "", NameOfASIRistTextOpen As String = ""
        Public INDAS As Integer, MOVAS As Integer, BALGCFY2017 As Integer, BALGCFY2018 As Integer, NB_6_BALGCFY2018 As Integer, GENT2017 As Integer, GEN2017 As Integer
        Public IND_AS As Integer, IND_CA As Integer, IND_ASCFY2016 As Integer, IND_AS_CFY2017 As Integer, IND_AS_CFY2018 As Integer, IND_NB_AS_CFY2018 As Integer, IND_GEN_1 As Integer

        ''' <summary>Writes an exception to the trace log.</summary>
        Public Sub LogError(ByVal ex As Exception)
            ' ex.ToString() includes the exception type, message, inner exceptions and stack
            ' trace. Trace.WriteLine sends it to every configured trace listener, and the call is
            ' only compiled when the TRACE constant is defined; a Nothing argument throws here.
            System.Diagnostics.Trace.WriteLine(ex.ToString())
        End Sub
    End Module
End Namespace
