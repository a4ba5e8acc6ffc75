''' <summary>
''' The note form that frm_Main opens (OpenNoteForm) as a child of the main window, held by FormRegistry.NoteForm.
''' No caller reaches a member of its own, so it is the plain form.
''' </summary>
Public Class frm_Note
    Inherits System.Windows.Forms.Form
End Class
