Namespace clsSYOHN
    ''' <summary>The shared 商品 class; this program hands it the store-lock option (SNAME 999/40).</summary>
    Public Class clsSYOHN
        Public mintSyohnTenpoLock As Integer
    End Class
End Namespace
