' Enumerates eight kinds of adverse geological action, valued 0 through 7.
Namespace 不良地质作用
    Public Enum enum不良地质作用
        滑坡
        危岩和崩塌
        泥石流
        岩溶
        采空区
        地面沉降
        场地和地基的地震效应
        活动断裂
    End Enum

End Namespace
