' Common part of the HTML editor stand-ins below (SpiceLogic WinHTMLEditor, Microsoft.ConsultingServices.HtmlEditor,
' MstHtmlEditor; not served here): a control that keeps an HTML document, shows and edits its source in a text box,
' and hands back the whole document, the body's HTML or the body's plain text.
Imports System.Text.RegularExpressions

Public Class HtmlEditorBase
    Inherits UserControl
    Implements System.ComponentModel.ISupportInitialize

    ''' <summary>The designers bracket the settings with these; nothing waits on them here.</summary>
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub

    Protected ReadOnly Source As New TextBox With {.Multiline = True, .ScrollBars = System.Windows.Forms.ScrollBars.Both, .Dock = DockStyle.Fill, .AcceptsReturn = True, .AcceptsTab = True}
    Private _head As String = ""
    Private _dirty As Boolean

    Public Sub New()
        Controls.Add(Source)
        AddHandler Source.TextChanged, Sub(s, e) _dirty = True
    End Sub

    ''' <summary>The HTML inside the body.</summary>
    Public Property BodyHtml As String
        Get
            Return Source.Text
        End Get
        Set(ByVal value As String)
            Source.Text = If(value, "")
        End Set
    End Property

    ''' <summary>The whole document; setting it keeps what is outside the body and shows the body.</summary>
    Public Property DocumentHtml As String
        Get
            Return "<html>" & _head & "<body>" & Source.Text & "</body></html>"
        End Get
        Set(ByVal value As String)
            value = If(value, "")
            Dim m As Match = Regex.Match(value, "<body[^>]*>(.*)</body>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim h As Match = Regex.Match(value, "<head[^>]*>.*</head>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            _head = If(h.Success, h.Value, "")
            Source.Text = If(m.Success, m.Groups(1).Value, value)
        End Set
    End Property

    Public Property DocumentText As String
        Get
            Return DocumentHtml
        End Get
        Set(ByVal value As String)
            DocumentHtml = value
        End Set
    End Property

    ''' <summary>The body's text without tags, entities decoded.</summary>
    Public Property BodyText As String
        Get
            Return PlainText(Source.Text)
        End Get
        Set(ByVal value As String)
            Source.Text = Net.WebUtility.HtmlEncode(If(value, "")).Replace(vbCrLf, "<br>").Replace(vbLf, "<br>")
        End Set
    End Property

    Public Overrides Property Text As String
        Get
            Return BodyText
        End Get
        Set(ByVal value As String)
            BodyText = value
        End Set
    End Property

    Public Property [ReadOnly] As Boolean
        Get
            Return Source.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            Source.ReadOnly = value
        End Set
    End Property

    Public Property IsDirty As Boolean
        Get
            Return _dirty
        End Get
        Set(ByVal value As Boolean)
            _dirty = value
        End Set
    End Property

    Public Function GetHtml() As String
        Return DocumentHtml
    End Function

    Public Sub SetHtml(ByVal html As String)
        DocumentHtml = html
    End Sub

    Public Function GetText() As String
        Return BodyText
    End Function

    Public Function GetPlainText() As String
        Return BodyText
    End Function

    Friend Shared Function PlainText(ByVal html As String) As String
        Dim t As String = Regex.Replace(If(html, ""), "<br\s*/?>|</p>|</div>|</tr>", vbCrLf, RegexOptions.IgnoreCase)
        t = Regex.Replace(t, "<[^>]*>", "")
        Return Net.WebUtility.HtmlDecode(t)
    End Function
End Class
