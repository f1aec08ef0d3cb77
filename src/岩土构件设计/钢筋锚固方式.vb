Namespace 岩土构件设计
    ''' <summary>
    ''' 钢筋在构件中的锚固方式
    ''' </summary>
    Public Enum 钢筋锚固方式
        构件外机械锚固
        构件内直线锚固
        构件内弯折锚固
        构件内机械锚杆
    End Enum
End Namespace
