''' <summary>
''' Names the tagging forms (frm_NotesTagging, frm_NewTagging1, frm_TagTrial, frm_TagNotes, frm_cstmTagging) read by
''' bare name: parameter prefixes, table and column names, and the kinds of data fetch. Where the code shows no value,
''' a name stands for itself.
''' </summary>
Public Module TaggingNames
    ''' <summary>Prefix of a named parameter; the SQL beside it names its parameters "@Data", "@ElementName".</summary>
    Public Const glb_FB_Parameter As String = "@"
    Public Const sql_gen_config As String = "sql_gen_config"

    ''' <summary>
    ''' What XBRL.Type says of the data fetch: a stand-alone install (server in-process) gets the DataSet as it is,
    ''' any other install gets it compressed.
    ''' </summary>
    Public Enum ExportType
        PortableXBRL = RemoteClass.XBRL.XBRLType.SingleUser
    End Enum
End Module
