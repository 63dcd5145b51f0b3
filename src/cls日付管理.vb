Namespace cls日付管理
    ''' <summary>The shared date class; this program hands it the week start, the first month and the closing day.</summary>
    Public Class cls日付管理
        Public mint週開始 As Integer
        Public mint期首 As Integer
        Public mint締日 As Integer
    End Class
End Namespace
