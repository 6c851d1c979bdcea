''' <summary>
''' Its only setup is the designer's 800 by 450 window titled Bekle.
''' </summary>
Partial Public Class Bekle

End Class
