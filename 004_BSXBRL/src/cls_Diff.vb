''' <summary>
''' Holds one difference record for a year: a type flag, an ID, four row-side amounts, two labels,
''' and for each of four periods a related element with its link role. Every member is a plain
''' read-write property over a private field with no checks. Numbers start at 0 and strings at an
''' empty string, so a fresh instance returns no Nothing until a caller assigns one.
''' </summary>
Public Class cls_Diff
    '年度
    Private _Year As Integer = 0
    '差異種別(0:変化　1:異なるタクソノミの同一値)
    Private _DiffType As Integer = 0
    'UID
    Private _U_ID As Integer = 0
    '表側　当期末数値
    Private _Amount_CYT As Double = 0.0
    '表側　当期首数値
    Private _Amount_CYS As Double = 0.0
    '表側　前期末数値
    Private _Amount_PYT As Double = 0.0
    '表側　前期首数値
    Private _Amount_PYS As Double = 0.0
    '表側　勘定科目
    Private _Label_T As String = ""
    '表側　データ連結項目
    Private _Label_S As String = ""
    '表側　当期末関連要素
    Private _Relation_CYAT As String = ""
    '表側　当期末関連要素リンクロール
    Private _Relation_CYLT As String = ""
    '表側　前期末関連要素
    Private _Relation_PYAT As String = ""
    '表側　前期末関連要素リンクロール
    Private _Relation_PYLT As String = ""
    '表側　当期首関連要素
    Private _Relation_CYAS As String = ""
    '表側　当期首関連要素リンクロール
    Private _Relation_CYLS As String = ""
    '表側　前期首関連要素
    Private _Relation_PYAS As String = ""
    '表側　前期首関連要素リンクロール
    Private _Relation_PYLS As String = ""

    Public Property Year As Integer
        Get
            Return _Year
        End Get
        Set(value As Integer)
            _Year = value
        End Set
    End Property

    ''' <summary>
    ''' The field comment gives 0 for a change and 1 for the same value under a different taxonomy,
    ''' but the setter accepts any integer.
    ''' </summary>
    Public Property DiffType As Integer
        Get
            Return _DiffType
        End Get
        Set(value As Integer)
            _DiffType = value
        End Set
    End Property

    Public Property U_ID As Integer
        Get
            Return _U_ID
        End Get
        Set(value As Integer)
            _U_ID = value
        End Set
    End Property

    ''' <summary>
    ''' The amount names follow one pattern: CY or PY for current or prior year, then T for period
    ''' end or S for period start. An unset amount reads 0.0, the same as a real zero.
    ''' </summary>
    Public Property Amount_CYT As Double
        Get
            Return _Amount_CYT
        End Get
        Set(value As Double)
            _Amount_CYT = value
        End Set
    End Property

    Public Property Amount_CYS As Double
        Get
            Return _Amount_CYS
        End Get
        Set(value As Double)
            _Amount_CYS = value
        End Set
    End Property

    Public Property Amount_PYT As Double
        Get
            Return _Amount_PYT
        End Get
        Set(value As Double)
            _Amount_PYT = value
        End Set
    End Property

    Public Property Amount_PYS As Double
        Get
            Return _Amount_PYS
        End Get
        Set(value As Double)
            _Amount_PYS = value
        End Set
    End Property

    ''' <summary>
    ''' Label_T holds the account item and Label_S the data link item; both start as an empty
    ''' string.
    ''' </summary>
    Public Property Label_T As String
        Get
            Return _Label_T
        End Get
        Set(value As String)
            _Label_T = value
        End Set
    End Property

    Public Property Label_S As String
        Get
            Return _Label_S
        End Get
        Set(value As String)
            _Label_S = value
        End Set
    End Property

    ''' <summary>
    ''' Relation properties come in pairs sharing a period code: the A member holds the related
    ''' element and the L member its link role, so Relation_CYAT goes with Relation_CYLT.
    ''' </summary>
    Public Property Relation_CYAT As String
        Get
            Return _Relation_CYAT
        End Get
        Set(value As String)
            _Relation_CYAT = value
        End Set
    End Property

    Public Property Relation_CYLT As String
        Get
            Return _Relation_CYLT
        End Get
        Set(value As String)
            _Relation_CYLT = value
        End Set
    End Property

    Public Property Relation_PYAT As String
        Get
            Return _Relation_PYAT
        End Get
        Set(value As String)
            _Relation_PYAT = value
        End Set
    End Property

    Public Property Relation_PYLT As String
        Get
            Return _Relation_PYLT
        End Get
        Set(value As String)
            _Relation_PYLT = value
        End Set
    End Property

    Public Property Relation_CYAS As String
        Get
            Return _Relation_CYAS
        End Get
        Set(value As String)
            _Relation_CYAS = value
        End Set
    End Property

    Public Property Relation_CYLS As String
        Get
            Return _Relation_CYLS
        End Get
        Set(value As String)
            _Relation_CYLS = value
        End Set
    End Property

    Public Property Relation_PYAS As String
        Get
            Return _Relation_PYAS
        End Get
        Set(value As String)
            _Relation_PYAS = value
        End Set
    End Property

    ''' <summary>
    ''' Relation_PYLS is the link role paired with Relation_PYAS, completing the prior-year-start
    ''' pair and the last of the four periods.
    ''' </summary>
    Public Property Relation_PYLS As String
        Get
            Return _Relation_PYLS
        End Get
        Set(value As String)
            _Relation_PYLS = value
        End Set
    End Property
End Class
