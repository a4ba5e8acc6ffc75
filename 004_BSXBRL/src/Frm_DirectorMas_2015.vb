''' <summary>
''' The 2015 directors' master, held by FormRegistry.DirectorMaster2015Form. No caller reaches a member of its own,
''' so it is the plain form.
''' </summary>
Public Class Frm_DirectorMas_2015
    Inherits System.Windows.Forms.Form
End Class
