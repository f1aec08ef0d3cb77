Imports JalraNor.基本数据
Imports JalraNor.钻孔数据录入.钻孔数据类
Imports JalraNor.数据表_图层_文字样式.文字样式
Imports JalraNor.数学数据
Imports JalraNor.文本化转换

Namespace 工程地质条件和水文地质条件说明.水文地质条件
    ''' <summary>
    ''' 地下水类型
    ''' </summary>
    Public Enum enum地下水类型
        包气带水 = 1
        潜水 = 2
        承压水 = 3
        其他 = 4
    End Enum

End Namespace
