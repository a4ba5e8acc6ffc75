''' <summary>
''' What frm_AddTrailFootNote2013 checks a footnote against, and the form it flags. The limits are
''' not in the source: gs_IDLimit is 0 as frm_AddTrailFootNote's setclr uses (any text tints the
''' editor), IDLimit the type's empty value. MstFrm is the IFRS tagging form, the one form that
''' carries FutNteFlg.
''' </summary>
Friend Module FootNoteForms
    Public gs_IDLimit As Integer = 0
    Public IDLimit As Integer = 0
    Public ReadOnly Property MstFrm As frm_cstmTagging
        Get
            Return App.FormRegistry.CustomTaggingForm
        End Get
    End Property
End Module
