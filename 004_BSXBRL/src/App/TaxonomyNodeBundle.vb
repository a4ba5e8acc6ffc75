Namespace Global.App
    ''' <summary>The values a taxonomy node carries in its Tag, read and written by key (ITEMTYPE, CONTEXT …).</summary>
    Public Class TaxonomyNodeBundle
        Inherits Hashtable
    End Class
End Namespace
