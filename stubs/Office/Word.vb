' Stand-in for the Word automation server (COM, ProgId "Word.Application"; interop names
' Microsoft.Office.Interop.Word; not available here): documents kept as text with named bookmarks over it,
' find/replace, and saving as text or a plain RTF wrapper. Only the members the callers use.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    ''' <summary>
    ''' Imitates Word automation with each document held as one string: ranges are character offsets
    ''' into it, bookmarks are the only positions that follow edits, and saving writes that text,
    ''' wrapped as minimal RTF when RTF is asked for.
    ''' </summary>
    Public Enum WdSaveOptions
        wdDoNotSaveChanges = 0
        wdPromptToSaveChanges = -2
        wdSaveChanges = -1
    End Enum

    Public Enum WdSaveFormat
        wdFormatDocument = 0
        wdFormatText = 2
        wdFormatRTF = 6
        wdFormatHTML = 8
        wdFormatFilteredHTML = 10
    End Enum

    Public Enum WdViewType
        wdNormalView = 1
        wdPrintView = 3
        wdWebView = 6
    End Enum

    Public Enum WdAutoFitBehavior
        wdAutoFitFixed = 0
        wdAutoFitContent = 1
        wdAutoFitWindow = 2
    End Enum

    Public Enum WdReplace
        wdReplaceNone = 0
        wdReplaceOne = 1
        wdReplaceAll = 2
    End Enum

    Public Enum WdPasteDataType
        wdPasteText = 2
        wdPasteRTF = 1
        wdPasteHTML = 10
    End Enum

    Public Enum WdNewDocumentType
        wdNewBlankDocument = 0
        wdNewWebPage = 1
    End Enum

    Public Enum WdFindWrap
        wdFindStop = 0
        wdFindContinue = 1
        wdFindAsk = 2
    End Enum

    <ProgId("Word.Application")>
    Public Class Application
        Public ReadOnly Property Documents As Documents
        Public ReadOnly Property Selection As Selection
        Public ReadOnly Property ActiveWindow As Window
        Public Property Visible As Boolean

        Public Sub New()
            ActiveWindow = New Window(Me)
            Documents = New Documents(Me)
            Selection = New Selection(Me)
        End Sub

        Public ReadOnly Property ActiveDocument As Document
            Get
                Return Documents.Active
            End Get
        End Property

        Public Sub Activate()
        End Sub

        ''' <summary>
        ''' Only closes the documents, and with SaveChanges omitted they are dropped unsaved without
        ''' the prompt Word would show.
        ''' </summary>
        Public Sub Quit(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing)
            For Each d As Document In Documents.ToList()
                d.Close(SaveChanges)
            Next
        End Sub
    End Class

    Public Class Window
        Private ReadOnly _app As Application
        Friend Sub New(ByVal app As Application)
            _app = app
        End Sub
        Public ReadOnly Property Selection As Selection
            Get
                Return _app.Selection
            End Get
        End Property
        Public ReadOnly Property ActivePane As New Pane
        Public ReadOnly Property View As View
            Get
                Return ActivePane.View
            End Get
        End Property
    End Class

    Public Class Pane
        Public ReadOnly Property View As New View
    End Class

    Public Class View
        Public Property Type As WdViewType = WdViewType.wdPrintView
    End Class

    Public Class Documents
        Implements IEnumerable(Of Document)
        Private ReadOnly _list As New List(Of Document)
        Private ReadOnly _app As Application
        Friend Active As Document

        Friend Sub New(ByVal app As Application)
            _app = app
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Object) As Document
            Get
                If TypeOf index Is String Then Return _list.FirstOrDefault(Function(d) d.Name = CStr(index))
                Return _list(CInt(index) - 1)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Public Function Add(Optional ByVal Template As Object = Nothing, Optional ByVal NewTemplate As Object = Nothing, Optional ByVal DocumentType As Object = Nothing, Optional ByVal Visible As Object = Nothing) As Document
            ' Template and the other arguments are ignored, and the new document's name is empty,
            ' where Word names it Document1 or the like and bases it on the template.
            Return Track(New Document(_app, "", ""))
        End Function

        ''' <summary>Opens a file as text (HTML and RTF are kept as their text).</summary>
        Public Function Open(ByVal FileName As Object, ParamArray rest As Object()) As Document
            Dim path As String = Document.Local(CStr(FileName))
            Return Track(New Document(_app, CStr(FileName), IO.File.ReadAllText(path)))
        End Function

        Private Function Track(ByVal d As Document) As Document
            _list.Add(d)
            Active = d
            Return d
        End Function

        Friend Sub Forget(ByVal d As Document)
            _list.Remove(d)
            If Active Is d Then Active = _list.LastOrDefault()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Document) Implements IEnumerable(Of Document).GetEnumerator
            Return _list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    Public Class Document
        Friend Text As String
        Public Property FullName As String
        Public ReadOnly Property Application As Application
        Public ReadOnly Property Bookmarks As Bookmarks
        Public ReadOnly Property Tables As New Tables
        Public ReadOnly Property Sections As Sections
        Public Property Saved As Boolean = True

        Friend Sub New(ByVal app As Application, ByVal fullName As String, ByVal text As String)
            Application = app
            Me.FullName = fullName
            Me.Text = text
            Bookmarks = New Bookmarks(Me)
            Sections = New Sections(Me)
        End Sub

        Friend Shared Function Local(ByVal path As String) As String
            Return If(IO.Path.DirectorySeparatorChar = "/"c, path.Replace("\"c, "/"c), path)
        End Function

        Public ReadOnly Property Name As String
            Get
                Return IO.Path.GetFileName(Local(If(FullName, "")))
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As Window
            Get
                Return Application.ActiveWindow
            End Get
        End Property

        Public ReadOnly Property Content As Range
            Get
                Return New Range(Me, 0, Text.Length)
            End Get
        End Property

        Public Function Range(Optional ByVal Start As Object = Nothing, Optional ByVal [End] As Object = Nothing) As Range
            Return New Range(Me, CInt(If(Start, 0)), CInt(If([End], Text.Length)))
        End Function

        Public Sub Activate()
            Application.Documents.Active = Me
        End Sub

        ''' <summary>Writes the text; as RTF it goes into a plain RTF wrapper.</summary>
        Public Sub SaveAs(Optional ByVal FileName As Object = Nothing, Optional ByVal FileFormat As Object = Nothing, Optional ByVal LockComments As Object = Nothing, Optional ByVal Password As Object = Nothing, Optional ByVal AddToRecentFiles As Object = Nothing, Optional ByVal WritePassword As Object = Nothing, Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal EmbedTrueTypeFonts As Object = Nothing, Optional ByVal SaveNativePictureFormat As Object = Nothing, Optional ByVal SaveFormsData As Object = Nothing, Optional ByVal SaveAsAOCELetter As Object = Nothing)
            FullName = CStr(FileName)
            Dim body As String = Text
            ' Every format other than RTF, including wdFormatDocument and the HTML formats, writes
            ' the bare text, unlike Word, which writes the asked format.
            If FileFormat IsNot Nothing AndAlso CInt(FileFormat) = WdSaveFormat.wdFormatRTF AndAlso Not body.StartsWith("{\rtf") Then
                body = "{\rtf1\ansi " & body.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}").Replace(vbCrLf, "\par ").Replace(vbLf, "\par ") & "}"
            End If
            IO.File.WriteAllText(Local(FullName), body)
            Saved = True
        End Sub

        Public Sub Save()
            SaveAs(FullName)
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal OriginalFormat As Object = Nothing, Optional ByVal RouteDocument As Object = Nothing)
            ' An omitted SaveChanges or wdPromptToSaveChanges drops the changes without asking,
            ' whereas Word prompts for an unsaved document.
            If SaveChanges IsNot Nothing AndAlso CInt(SaveChanges) = WdSaveOptions.wdSaveChanges AndAlso Not String.IsNullOrEmpty(FullName) Then Save()
            Application.Documents.Forget(Me)
        End Sub

        ' Keeps bookmark positions after text at start is replaced by a text delta long.
        Friend Sub Shift(ByVal start As Integer, ByVal oldEnd As Integer, ByVal delta As Integer)
            ' Only bookmarks move, so Range objects held elsewhere, including the Selection's,
            ' keep their old offsets after an edit, whereas Word adjusts every live range.
            For Each b As Bookmark In Bookmarks
                If b.Start >= oldEnd Then b.Start += delta
                If b.End >= oldEnd Then b.End += delta Else If b.End > start Then b.End = Math.Max(start, b.End + delta)
            Next
        End Sub
    End Class

    Public Class Range
        Private ReadOnly _doc As Document
        Public Property Start As Integer
        Public Property [End] As Integer

        Friend Sub New(ByVal doc As Document, ByVal start As Integer, ByVal [end] As Integer)
            _doc = doc
            Me.Start = Math.Max(0, Math.Min(start, doc.Text.Length))
            Me.End = Math.Max(Me.Start, Math.Min([end], doc.Text.Length))
        End Sub

        Public ReadOnly Property Document As Document
            Get
                Return _doc
            End Get
        End Property

        Public Property Text As String
            Get
                Return _doc.Text.Substring(Start, [End] - Start)
            End Get
            Set(ByVal value As String)
                Dim oldEnd As Integer = [End]
                _doc.Text = _doc.Text.Substring(0, Start) & value & _doc.Text.Substring(oldEnd)
                _doc.Saved = False
                _doc.Shift(Start, oldEnd, value.Length - (oldEnd - Start))
                [End] = Start + value.Length
            End Set
        End Property

        Public ReadOnly Property Find As Find
            Get
                Return New Find(Me)
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return _doc.Tables
            End Get
        End Property

        Public Sub InsertAfter(ByVal text As String)
            Dim r As New Range(_doc, [End], [End])
            r.Text = text
            [End] = r.End
        End Sub

        Public Sub InsertBefore(ByVal text As String)
            ' This range keeps its numeric Start and End, so it does not grow to take in the
            ' inserted text as Word's InsertBefore does.
            Dim r As New Range(_doc, Start, Start)
            r.Text = text
        End Sub

        ''' <summary>Puts the clipboard's text (HTML when asked and present) in place of the range.</summary>
        Public Sub PasteSpecial(Optional ByVal IconIndex As Object = Nothing, Optional ByVal Link As Object = Nothing, Optional ByVal Placement As Object = Nothing, Optional ByVal DisplayAsIcon As Object = Nothing, Optional ByVal DataType As Object = Nothing, Optional ByVal IconFileName As Object = Nothing, Optional ByVal IconLabel As Object = Nothing)
            ' With wdPasteHTML the clipboard's HTML markup is inserted as literal text, and
            ' wdPasteRTF pastes plain text, where Word would insert the formatted content.
            Dim html As Boolean = DataType IsNot Nothing AndAlso CInt(DataType) = WdPasteDataType.wdPasteHTML
            Text = If(html AndAlso Clipboard.ContainsText(TextDataFormat.Html), Clipboard.GetText(TextDataFormat.Html), Clipboard.GetText())
        End Sub

        Public Sub Paste()
            PasteSpecial()
        End Sub

        Public Sub Copy()
            If Text <> "" Then Clipboard.SetText(Text)
        End Sub

        ''' <summary>Deletes the range's text; a collapsed range deletes Count characters after it (one when not given).</summary>
        Public Sub Delete(Optional ByVal Unit As Object = Nothing, Optional ByVal Count As Object = Nothing)
            If Start = [End] Then
                ' Unit is ignored, so Count always counts characters, unlike Word, which can
                ' delete words, paragraphs and other units.
                Dim n As Integer = If(TypeOf Count Is System.Reflection.Missing OrElse Count Is Nothing, 1, CInt(Count))
                [End] = Math.Min(Start + Math.Max(n, 0), _doc.Text.Length)
            End If
            Text = ""
        End Sub

        Public Sub [Select]()
            _doc.Application.Selection.SetRange(Me)
        End Sub
    End Class

    Public Class Find
        Private ReadOnly _range As Range
        Public Property Text As String = ""
        Public ReadOnly Property Replacement As New Replacement
        Public Property Forward As Boolean = True
        Public Property Wrap As WdFindWrap = WdFindWrap.wdFindStop
        Public Property MatchCase As Boolean

        Friend Sub New(ByVal range As Range)
            _range = range
        End Sub

        Public Sub ClearFormatting()
        End Sub

        ''' <summary>Finds the text in the range; with Replace, puts ReplaceWith in place of one or every match.</summary>
        Public Function Execute(Optional ByVal FindText As Object = Nothing, Optional ByVal MatchCase As Object = Nothing, Optional ByVal MatchWholeWord As Object = Nothing, Optional ByVal MatchWildcards As Object = Nothing, Optional ByVal MatchSoundsLike As Object = Nothing, Optional ByVal MatchAllWordForms As Object = Nothing, Optional ByVal Forward As Object = Nothing, Optional ByVal Wrap As Object = Nothing, Optional ByVal Format As Object = Nothing, Optional ByVal ReplaceWith As Object = Nothing, Optional ByVal Replace As Object = Nothing, Optional ByVal MatchKashida As Object = Nothing, Optional ByVal MatchDiacritics As Object = Nothing, Optional ByVal MatchAlefHamza As Object = Nothing, Optional ByVal MatchControl As Object = Nothing) As Boolean
            ' MatchWholeWord, MatchWildcards, Forward, Wrap and Format are ignored, so the search
            ' only runs forward inside the range as plain text, unlike Word.
            Dim what As String = CStr(If(FindText, Text))
            Dim withText As String = CStr(If(ReplaceWith, Replacement.Text))
            Dim mode As Integer = CInt(If(Replace, WdReplace.wdReplaceNone))
            Dim cmp As StringComparison = If(CBool(If(MatchCase, Me.MatchCase)), StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            If what = "" Then Return False
            Dim found As Boolean = False
            Dim pos As Integer = _range.Start
            Do
                Dim i As Integer = _range.Document.Text.IndexOf(what, pos, _range.End - pos, cmp)
                If i < 0 Then Exit Do
                found = True
                Dim hit As New Range(_range.Document, i, i + what.Length)
                If mode = WdReplace.wdReplaceNone Then
                    _range.Start = hit.Start
                    _range.End = hit.End
                    Exit Do
                End If
                hit.Text = withText
                _range.End += withText.Length - what.Length
                pos = hit.End
                If mode = WdReplace.wdReplaceOne Then Exit Do
            Loop While pos <= _range.End
            Return found
        End Function
    End Class

    Public Class Replacement
        Public Property Text As String = ""
        Public Sub ClearFormatting()
        End Sub
    End Class

    Public Class Selection
        Private ReadOnly _app As Application
        Private _range As Range
        Friend Sub New(ByVal app As Application)
            _app = app
        End Sub
        Friend Sub SetRange(ByVal r As Range)
            _range = r
        End Sub
        Public ReadOnly Property Range As Range
            Get
                If _range Is Nothing AndAlso _app.ActiveDocument IsNot Nothing Then _range = _app.ActiveDocument.Range(0, 0)
                Return _range
            End Get
        End Property
        Public Property Text As String
            Get
                Return If(Range Is Nothing, "", Range.Text)
            End Get
            Set(ByVal value As String)
                Range.Text = value
            End Set
        End Property
        ''' <summary>Selects the whole document.</summary>
        Public Sub WholeStory()
            If _app.ActiveDocument IsNot Nothing Then _range = _app.ActiveDocument.Content
        End Sub

        Public Sub Copy()
            If Range IsNot Nothing Then Range.Copy()
        End Sub

        Public Sub TypeText(ByVal text As String)
            Range.Text = text
            _range = New Range(Range.Document, Range.End, Range.End)
        End Sub
        Public Sub PasteSpecial(Optional ByVal IconIndex As Object = Nothing, Optional ByVal Link As Object = Nothing, Optional ByVal Placement As Object = Nothing, Optional ByVal DisplayAsIcon As Object = Nothing, Optional ByVal DataType As Object = Nothing, Optional ByVal IconFileName As Object = Nothing, Optional ByVal IconLabel As Object = Nothing)
            Range.PasteSpecial(DataType:=DataType)
        End Sub
    End Class

    Public Class Bookmarks
        Implements IEnumerable(Of Bookmark)
        Private ReadOnly _doc As Document
        Private ReadOnly _list As New List(Of Bookmark)
        Friend Sub New(ByVal doc As Document)
            _doc = doc
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Object) As Bookmark
            Get
                If TypeOf index Is String Then Return _list.First(Function(b) String.Equals(b.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                Return _list(CInt(index) - 1)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Public Function Exists(ByVal name As String) As Boolean
            Return _list.Any(Function(b) String.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Function Add(ByVal Name As String, Optional ByVal Range As Object = Nothing) As Bookmark
            Dim r As Range = If(TryCast(Range, Range), _doc.Range(0, 0))
            _list.RemoveAll(Function(b) String.Equals(b.Name, Name, StringComparison.OrdinalIgnoreCase))
            Dim bm As New Bookmark(_doc, Name, r.Start, r.End)
            _list.Add(bm)
            Return bm
        End Function
        Friend Sub Remove(ByVal bm As Bookmark)
            _list.Remove(bm)
        End Sub
        Public Function GetEnumerator() As IEnumerator(Of Bookmark) Implements IEnumerable(Of Bookmark).GetEnumerator
            Return _list.ToList().GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Bookmark
        Private ReadOnly _doc As Document
        Public ReadOnly Property Name As String
        Friend Start As Integer
        Friend [End] As Integer
        Friend Sub New(ByVal doc As Document, ByVal name As String, ByVal start As Integer, ByVal [end] As Integer)
            _doc = doc
            Me.Name = name
            Me.Start = start
            Me.End = [end]
        End Sub
        Public ReadOnly Property Range As Range
            Get
                Return New Range(_doc, Start, [End])
            End Get
        End Property
        Public Sub Delete()
            _doc.Bookmarks.Remove(Me)
        End Sub
    End Class

    ''' <summary>Tables are not kept: documents here are text.</summary>
    Public Class Tables
        Implements IEnumerable
        Public ReadOnly Property Count As Integer = 0
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of Table)().GetEnumerator()
        End Function
    End Class

    Public Class Table
        Public Property AllowAutoFit As Boolean
        Public Sub AutoFitBehavior(ByVal behavior As WdAutoFitBehavior)
        End Sub
    End Class

    ''' <summary>One section: the whole document.</summary>
    Public Class Sections
        Implements IEnumerable
        Private ReadOnly _doc As Document
        Friend Sub New(ByVal doc As Document)
            _doc = doc
        End Sub
        Public ReadOnly Property Count As Integer = 1
        Default Public ReadOnly Property Item(ByVal index As Integer) As Section
            Get
                If index <> 1 Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return New Section(_doc)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of Section) From {New Section(_doc)}.GetEnumerator()
        End Function
    End Class

    Public Class Section
        Private ReadOnly _doc As Document
        Friend Sub New(ByVal doc As Document)
            _doc = doc
        End Sub
        Public ReadOnly Property Range As Range
            Get
                Return _doc.Content
            End Get
        End Property
    End Class

End Namespace
